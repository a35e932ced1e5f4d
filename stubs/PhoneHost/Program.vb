' Stand-in for the phone: creates App, then MainPage, on the contacts of the file given (default
' contacts.json in the current folder), and delivers the commands read from standard input
' as the phone's UI thread would, under the Dispatcher's lock:
'   tap NAME-OR-TEXT   a control by x:Name, else an app bar button or a contact box by its text
'   type NAME TEXT     sets a text box
'   pick N             answers the open e-mail chooser with its N-th address (0 cancels)
'   wait TEXT          waits, at most a minute, until a popup line holds TEXT, then shows the popup
'   show NAME          a list box's lines, or a control's text, checked and enabled state
'   quit

Module Program

    Private _Page As MainPage

    Sub Main(args As String())
        Microsoft.Phone.UserData.Contacts.FilePath = If(args.Length > 0, args(0), "contacts.json")
        Dim objApp As New App()
        _Page = New MainPage()
        Console.WriteLine("Started. Commands: tap, type, pick, wait, show, quit.")

        Dim strLine = Console.ReadLine()
        Do Until strLine Is Nothing OrElse strLine.Trim() = "quit"
            Dim strCommand = strLine.Trim().Split(" "c, 2)
            Dim strArgument = If(strCommand.Length > 1, strCommand(1), "")
            Select Case strCommand(0)
                Case "tap"
                    _Page.Dispatcher.BeginInvoke(Sub() Tap(strArgument))
                Case "type"
                    Dim strParts = strArgument.Split(" "c, 2)
                    _Page.Dispatcher.BeginInvoke(Sub() CType(_Page.FindName(strParts(0)), TextBox).Text = If(strParts.Length > 1, strParts(1), ""))
                Case "pick"
                    _Page.Dispatcher.BeginInvoke(Sub() EmailAddressChooserTask.Shown?.Choose(CInt(strArgument)))
                Case "wait"
                    Dim datEnd = Date.Now.AddMinutes(1)
                    Do Until PopupLines().Any(Function(l) l.Contains(strArgument)) OrElse Date.Now > datEnd
                        Threading.Thread.Sleep(100)
                    Loop
                    Show("lbxTextMessage")
                Case "show"
                    Show(strArgument)
                Case ""
                Case Else
                    Console.WriteLine("Unknown command: " & strCommand(0))
            End Select
            strLine = Console.ReadLine()
        Loop
    End Sub

    ''' <summary>
    ''' A button clicks, a check box toggles, a radio button is checked, a border or an image gets
    ''' its MouseLeftButtonDown.
    ''' </summary>
    Private Sub Tap(strNameOrText As String)
        Dim objControl = CType(_Page.FindName(strNameOrText), FrameworkElement)
        If objControl Is Nothing Then
            Dim objBarButton = _Page.ApplicationBar.Buttons.FirstOrDefault(Function(b) b.Text = strNameOrText)
            If objBarButton IsNot Nothing Then
                objBarButton.RaiseClick()
                Exit Sub
            End If
            objControl = CType(_Page.FindName("lbxContacts"), ListBox).Items.OfType(Of CheckBox)().FirstOrDefault(Function(c) c.Content.ToString() = strNameOrText)
        End If
        If TypeOf objControl Is Button Then
            CType(objControl, Button).RaiseClick()
        ElseIf TypeOf objControl Is RadioButton Then
            CType(objControl, RadioButton).IsChecked = True
        ElseIf TypeOf objControl Is CheckBox Then
            CType(objControl, CheckBox).IsChecked = Not CType(objControl, CheckBox).IsChecked
        ElseIf objControl IsNot Nothing Then
            objControl.RaiseMouseLeftButtonDown()
        Else
            Console.WriteLine("Nothing to tap: " & strNameOrText)
        End If
    End Sub

    Private Function PopupLines() As List(Of String)
        Dim lstLines As List(Of String) = Nothing
        _Page.Dispatcher.BeginInvoke(Sub() lstLines = Describe(_Page.FindName("lbxTextMessage")))
        Return lstLines
    End Function

    Private Sub Show(strName As String)
        Dim lstLines As List(Of String) = Nothing
        _Page.Dispatcher.BeginInvoke(Sub() lstLines = Describe(_Page.FindName(strName)))
        lstLines.ForEach(AddressOf Console.WriteLine)
    End Sub

    Private Function Describe(objControl As Object) As List(Of String)
        Dim strEnabled = If(TypeOf objControl Is FrameworkElement AndAlso Not CType(objControl, FrameworkElement).IsEnabled, " (disabled)", "")
        If TypeOf objControl Is ListBox Then
            Return CType(objControl, ListBox).Items.Select(Function(i) Describe(i)(0)).ToList()
        ElseIf TypeOf objControl Is CheckBox Then
            Return New List(Of String) From {If(CType(objControl, CheckBox).IsChecked, "[x] ", "[ ] ") & CType(objControl, CheckBox).Content.ToString() & strEnabled}
        ElseIf TypeOf objControl Is TextBox Then
            Return New List(Of String) From {"""" & CType(objControl, TextBox).Text & """" & strEnabled}
        ElseIf TypeOf objControl Is TextBlock Then
            Return New List(Of String) From {CType(objControl, TextBlock).Text}
        ElseIf TypeOf objControl Is Primitives.Popup Then
            Return New List(Of String) From {If(CType(objControl, Primitives.Popup).IsOpen, "open", "closed")}
        ElseIf objControl Is Nothing Then
            Return New List(Of String) From {"No such control"}
        End If
        Return New List(Of String) From {objControl.ToString() & strEnabled}
    End Function

End Module
