' Stand-in for the Windows Phone SDK (Silverlight runtime): the controls that the pages use, and
' the public Raise... members and IsChecked by which the device stand-in delivers taps.
Namespace System.Windows.Controls

    Public Class Control
        Inherits FrameworkElement
    End Class

    Public Class ContentControl
        Inherits Control

        Public Property Content As Object
    End Class

    Public Class Button
        Inherits ContentControl

        Public Event Click As RoutedEventHandler

        ''' <summary>
        ''' Silverlight's Button has no public member that raises Click, and this one also ignores
        ''' IsEnabled.
        ''' </summary>
        Public Sub RaiseClick()
            RaiseEvent Click(Me, New RoutedEventArgs())
        End Sub
    End Class

    ''' <summary>
    ''' Raises Checked or Unchecked on every change of IsChecked.
    ''' </summary>
    Public Class CheckBox
        Inherits ContentControl

        Private _IsChecked As Boolean

        Public Event Checked As RoutedEventHandler
        Public Event Unchecked As RoutedEventHandler

        ''' <summary>
        ''' This is a plain Boolean, unlike Silverlight's nullable IsChecked, so there is no third
        ''' state.
        ''' </summary>
        Public Overridable Property IsChecked As Boolean
            Get
                Return _IsChecked
            End Get
            Set(value As Boolean)
                If value = _IsChecked Then Exit Property
                _IsChecked = value
                If value Then
                    RaiseEvent Checked(Me, New RoutedEventArgs())
                Else
                    RaiseEvent Unchecked(Me, New RoutedEventArgs())
                End If
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Checking one unchecks the others of its GroupName on the same page.
    ''' </summary>
    Public Class RadioButton
        Inherits CheckBox

        Public Property GroupName As String

        Public Overrides Property IsChecked As Boolean
            Get
                Return MyBase.IsChecked
            End Get
            Set(value As Boolean)
                MyBase.IsChecked = value
                If Not value Then Exit Property
                Dim objRoot As FrameworkElement = Me
                Do Until objRoot.Parent Is Nothing
                    objRoot = objRoot.Parent
                Loop
                For Each objOther In objRoot.Descendants().OfType(Of RadioButton)()
                    ' Radio buttons without a GroupName form one group across the whole page here,
                    ' while Silverlight groups those by their parent.
                    If objOther IsNot Me AndAlso objOther.GroupName = GroupName Then objOther.IsChecked = False
                Next
            End Set
        End Property
    End Class

    Public Class TextBox
        Inherits Control

        Public Property Text As String = ""
    End Class

    Public Class TextBlock
        Inherits FrameworkElement

        Public Property Text As String = ""
    End Class

    ''' <summary>
    ''' The elements of the XAML within a ListBox are its first items.
    ''' </summary>
    Public Class ListBox
        Inherits Control

        Public ReadOnly Property Items As New List(Of Object)

        Protected Friend Overrides Sub AddChild(objChild As FrameworkElement)
            MyBase.AddChild(objChild)
            Items.Add(objChild)
        End Sub

        ''' <summary>
        ''' This does nothing, unlike Silverlight, which scrolls the item into view.
        ''' </summary>
        Public Sub ScrollIntoView(item As Object)
        End Sub
    End Class

    Public Class Border
        Inherits FrameworkElement
    End Class

    Public Class Image
        Inherits FrameworkElement

        Public Property Source As Media.Imaging.BitmapImage
    End Class

    Public Class Grid
        Inherits FrameworkElement
    End Class

    Public Class StackPanel
        Inherits FrameworkElement
    End Class

    Public Class ScrollViewer
        Inherits ContentControl
    End Class

    Public Class ProgressBar
        Inherits Control
    End Class

End Namespace

Namespace System.Windows.Controls.Primitives
    Public Class Popup
        Inherits FrameworkElement

        Public Property IsOpen As Boolean
    End Class
End Namespace
