<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Starts the app as the phone does (App, then MainPage) on contacts and settings files in a
''' temporary folder, taps its controls and reads its popup and message boxes.
''' </summary>
Public Class Phone
    Implements IDisposable

    ''' <summary>
    ''' Each Phone gets its own temporary folder, and Dispose deletes it with all its contents.
    ''' </summary>
    Public ReadOnly Folder As String = Directory.CreateTempSubdirectory().FullName
    Public Page As MainPage
    Private ReadOnly _Console As New StringWriter()
    ''' <summary>
    ''' The current console writer is kept here so that Dispose can restore it.
    ''' </summary>
    Private ReadOnly _StandardOutput As TextWriter = Console.Out

    Public Sub New(Optional ContactCount As Integer = 3, Optional Settings As Dictionary(Of String, Object) = Nothing)
        Dim lstContacts As New List(Of Object)
        For intIndex = 1 To ContactCount
            lstContacts.Add(New With {
                .DisplayName = "Contact " & intIndex,
                .CompleteName = New With {.FirstName = "First" & intIndex, .LastName = "Last" & intIndex},
                .EmailAddresses = {New With {.Kind = "Personal", .EmailAddress = "contact" & intIndex & "@example.com"}},
                .PhoneNumbers = {New With {.Kind = "Mobile", .PhoneNumber = "+49 30 " & intIndex}},
                .Notes = {"Note, ""quoted"""},
                .Picture = If(intIndex = 1, Convert.ToBase64String(Enumerable.Range(0, 4000).Select(Function(b) CByte(b Mod 256)).ToArray()), Nothing)})
        Next
        ' Both file paths are shared statics, which is why the assembly turns off parallel test
        ' runs.
        Microsoft.Phone.UserData.Contacts.FilePath = Path.Combine(Folder, "contacts.json")
        File.WriteAllText(Microsoft.Phone.UserData.Contacts.FilePath, JsonSerializer.Serialize(lstContacts))
        IO.IsolatedStorage.IsolatedStorageSettings.FilePath = Path.Combine(Folder, "settings.json")
        ' Without Settings, no file is written here.
        If Settings IsNot Nothing Then File.WriteAllText(IO.IsolatedStorage.IsolatedStorageSettings.FilePath, JsonSerializer.Serialize(Settings))
        ' The console is redirected before Start, so anything printed during start-up also shows
        ' up in Output.
        Console.SetOut(_Console)
        Start()
    End Sub

    ''' <summary>
    ''' This builds App first and then MainPage, and each call replaces Page.
    ''' </summary>
    Public Sub Start()
        Dim objApp As New App()
        Page = New MainPage()
    End Sub

    Public Function Find(Of T)(Name As String) As T
        Return CType(Page.FindName(Name), T)
    End Function

    Public ReadOnly Property Contacts As List(Of CheckBox)
        Get
            ' This is a new list on every read, holding the same CheckBox objects the page uses.
            Return Find(Of ListBox)("lbxContacts").Items.Cast(Of CheckBox)().ToList()
        End Get
    End Property

    ''' <summary>
    ''' Taps the app bar button of that text.
    ''' </summary>
    Public Sub TapBar(Text As String)
        ' First throws if no button has this caption, so the text must match the current language.
        Page.ApplicationBar.Buttons.First(Function(b) b.Text = Text).RaiseClick()
    End Sub

    Public Sub Click(Name As String)
        Find(Of Button)(Name).RaiseClick()
    End Sub

    Public Function Lines() As List(Of String)
        Dim lstLines As List(Of String) = Nothing
        Page.Dispatcher.BeginInvoke(Sub() lstLines = Find(Of ListBox)("lbxTextMessage").Items.Select(Function(i) i.ToString()).ToList())
        Return lstLines
    End Function

    ''' <summary>
    ''' Waits until a popup line holds Text, and returns the popup's lines.
    ''' </summary>
    Public Function WaitFor(Text As String) As List(Of String)
        Dim datEnd = Date.Now.AddSeconds(30)
        ' After the 30 seconds run out, the loop ends anyway and the lines are returned without
        ' Text, so the caller's assertion fails.
        Do Until Lines().Any(Function(l) l.Contains(Text)) OrElse Date.Now > datEnd
            Threading.Thread.Sleep(50)
        Loop
        Return Lines()
    End Function

    ''' <summary>
    ''' What the message boxes and choosers printed so far.
    ''' </summary>
    Public ReadOnly Property Output As String
        Get
            Return _Console.ToString()
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        Console.SetOut(_StandardOutput)
        ' This resets the shared trial flag, so each test starts in the trial unless it changes
        ' the flag.
        Microsoft.Phone.Marketplace.LicenseInformation.Trial = True
        Directory.Delete(Folder, True)
    End Sub
End Class
