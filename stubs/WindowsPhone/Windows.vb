' Stand-in for the Windows Phone SDK (Silverlight runtime): the application, the element tree that
' Application.LoadComponent builds from a page's XAML, and the message box.

Namespace System.Windows

    Public Class Application
        Public Shared Property Current As Application

        ''' <summary>
        ''' Starts with the entries of the phone's dark theme that the pages read.
        ''' </summary>
        Public ReadOnly Property Resources As New Dictionary(Of String, Object) From {
            {"PhoneForegroundBrush", New Media.SolidColorBrush(Media.Colors.White)},
            {"PhoneBackgroundBrush", New Media.SolidColorBrush(Media.Color.FromArgb(255, 0, 0, 0))},
            {"PhoneDisabledColor", Media.Color.FromArgb(102, 255, 255, 255)}}

        Public Sub New()
            Current = Me
        End Sub

        ''' <summary>
        ''' Reads the XAML that resourceLocator names ("/Assembly;component/Path.xaml") from the
        ''' component's assembly, where it is embedded, and builds its elements under component.
        ''' </summary>
        Public Shared Sub LoadComponent(component As Object, resourceLocator As Uri)
            Dim objAssembly = component.GetType().Assembly
            Dim strPath = resourceLocator.OriginalString.Split("component/").Last().Replace("/", ".")
            Dim strName = objAssembly.GetManifestResourceNames().First(Function(n) n.EndsWith("." & strPath))
            Using stmXaml = objAssembly.GetManifestResourceStream(strName)
                For Each xmlChild In XDocument.Load(stmXaml).Root.Elements()
                    AddElement(CType(component, FrameworkElement), xmlChild)
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Creates the control of the element's name with the attributes that the pages use, and
        ''' its children beneath it. Property elements (Grid.RowDefinitions) and elements that are
        ''' no control are left out with what they hold.
        ''' </summary>
        Private Shared Sub AddElement(objParent As FrameworkElement, xmlElement As XElement)
            Dim typControl = GetType(Application).Assembly.GetTypes().FirstOrDefault(
                Function(t) t.Name = xmlElement.Name.LocalName AndAlso GetType(FrameworkElement).IsAssignableFrom(t))
            If typControl Is Nothing Then Exit Sub

            Dim objControl = CType(Activator.CreateInstance(typControl), FrameworkElement)
            For Each xmlAttribute In xmlElement.Attributes()
                Dim strName = xmlAttribute.Name.LocalName
                Dim objProperty = typControl.GetProperty(strName)
                If strName = "Name" Then
                    objControl.Name = xmlAttribute.Value
                ElseIf objProperty IsNot Nothing AndAlso {"Text", "Content", "GroupName", "IsChecked", "Visibility"}.Contains(strName) Then
                    If objProperty.PropertyType.IsEnum Then
                        objProperty.SetValue(objControl, [Enum].Parse(objProperty.PropertyType, xmlAttribute.Value))
                    Else
                        objProperty.SetValue(objControl, Convert.ChangeType(xmlAttribute.Value, objProperty.PropertyType))
                    End If
                End If
            Next
            objParent.AddChild(objControl)
            For Each xmlChild In xmlElement.Elements()
                AddElement(objControl, xmlChild)
            Next
        End Sub
    End Class

    Public Class DependencyObject
        Private Shared ReadOnly _Dispatcher As New Dispatcher()

        Public ReadOnly Property Dispatcher As Dispatcher
            Get
                Return _Dispatcher
            End Get
        End Property
    End Class

    Public Class UIElement
        Inherits DependencyObject

        Public Property Visibility As Visibility = Visibility.Visible

        Public Event MouseLeftButtonDown As EventHandler(Of Input.MouseButtonEventArgs)

        ''' <summary>
        ''' The device's tap on this element.
        ''' </summary>
        Public Sub RaiseMouseLeftButtonDown()
            RaiseEvent MouseLeftButtonDown(Me, New Input.MouseButtonEventArgs())
        End Sub
    End Class

    ''' <summary>
    ''' Holds the members that the pages set on any of its controls (colours, IsEnabled) and the
    ''' element tree that FindName searches.
    ''' </summary>
    Public Class FrameworkElement
        Inherits UIElement

        Public Property Name As String
        Public Property IsEnabled As Boolean = True
        Public Property Foreground As Media.Brush
        Public Property Background As Media.Brush
        Public Property BorderBrush As Media.Brush
        Public Property Parent As FrameworkElement
        Public ReadOnly Property Children As New List(Of FrameworkElement)

        Protected Friend Overridable Sub AddChild(objChild As FrameworkElement)
            objChild.Parent = Me
            Children.Add(objChild)
        End Sub

        Public Function FindName(strName As String) As Object
            Return Descendants().FirstOrDefault(Function(c) c.Name = strName)
        End Function

        Public Iterator Function Descendants() As IEnumerable(Of FrameworkElement)
            For Each objChild In Children
                Yield objChild
                For Each objDescendant In objChild.Descendants()
                    Yield objDescendant
                Next
            Next
        End Function
    End Class

    Public Class RoutedEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub RoutedEventHandler(sender As Object, e As RoutedEventArgs)

    Public Enum Visibility
        Visible
        Collapsed
    End Enum

    Public Enum MessageBoxButton
        OK
        OKCancel
    End Enum

    Public Class MessageBox
        ''' <summary>
        ''' The phone shows the box over the page; here caption and text go to the console.
        ''' </summary>
        Public Shared Sub Show(messageBoxText As String, caption As String, button As MessageBoxButton)
            Console.WriteLine("[" & caption & "] " & messageBoxText)
        End Sub
    End Class

    ''' <summary>
    ''' In System.Windows here, not System.Windows.Threading, so that a page importing
    ''' System.Windows still finds System.Threading under the name Threading.
    ''' </summary>
    Public Class Dispatcher
        ''' <summary>
        ''' The phone's UI thread: every action and every tap of the device runs under this lock.
        ''' </summary>
        Private Shared ReadOnly UIThread As New Object()

        Public Sub BeginInvoke(a As Action)
            SyncLock UIThread
                a()
            End SyncLock
        End Sub
    End Class

End Namespace

Namespace System.Windows.Input
    Public Class MouseButtonEventArgs
        Inherits RoutedEventArgs
    End Class

End Namespace
