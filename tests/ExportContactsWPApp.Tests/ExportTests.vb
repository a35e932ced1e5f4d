''' <summary>
''' The connection test and the export, through MainPage, against the export service stand-in on a
''' free loopback port.
''' </summary>
Public Class ExportTests

    ''' <summary>
    ''' Binding a listener to port 0 makes the system pick a free loopback port, which is read back
    ''' and built into the service URL. Formats is a comma list of what the service offers. Outlook
    ''' True gives the service an outlook folder under the phone's folder; otherwise it gets
    ''' Nothing.
    ''' </summary>
    Private Shared Function StartService(objPhone As Phone, Optional Formats As String = "csv,xml,vcard,qrcode", Optional Outlook As Boolean = False) As ExportService
        Dim objPort As New Sockets.TcpListener(IPAddress.Loopback, 0)
        objPort.Start()
        Dim strUrl = "http://127.0.0.1:" & CType(objPort.LocalEndpoint, IPEndPoint).Port & "/ExportContactsService/"
        ' The listener is stopped before the service starts so that the service can bind the same
        ' port number itself.
        objPort.Stop()
        Dim objService As New ExportService(strUrl, Path.Combine(objPhone.Folder, "out"), Formats.Split(","c), If(Outlook, Path.Combine(objPhone.Folder, "outlook"), Nothing))
        objService.Start()
        ' Selecting the private URL option and filling in this URL points the page's connection
        ' test and export at this service.
        objPhone.Find(Of RadioButton)("optPrivateURL").IsChecked = True
        objPhone.Find(Of TextBox)("txtUrl").Text = strUrl
        Return objService
    End Function

    ''' <summary>
    ''' Taps the application bar button named test and returns the collected lines once Test
    ''' finished. has appeared.
    ''' </summary>
    Private Shared Function RunTest(objPhone As Phone) As List(Of String)
        objPhone.TapBar("test")
        Return objPhone.WaitFor("Test finished.")
    End Function

    ''' <summary>
    ''' strLast is a piece of the line that ends the run: a finished or failed export, the trial
    ''' notice, or one of the page's own check messages, as the tests below use it.
    ''' </summary>
    Private Shared Function Export(objPhone As Phone, strLast As String) As List(Of String)
        objPhone.TapBar("export")
        Return objPhone.WaitFor(strLast)
    End Function

    ''' <summary>
    ''' Single makes the call fail unless exactly one .eml file lies in out\mail, so each test may
    ''' send only one mail.
    ''' </summary>
    Private Shared Function Mail(objPhone As Phone) As String
        Return File.ReadAllText(Directory.GetFiles(Path.Combine(objPhone.Folder, "out", "mail"), "*.eml").Single())
    End Function

    ''' <summary>
    ''' Takes the text after the first name=strName, skips to the blank line that ends that part's
    ''' headers, and decodes up to the next -- (the MIME boundary). FromBase64String ignores the
    ''' leading CRLF pair and the line breaks as white space.
    ''' </summary>
    Private Shared Function Attachment(strMail As String, strName As String) As Byte()
        Dim strPart = strMail.Split("name=" & strName)(1)
        Return Convert.FromBase64String(strPart.Substring(strPart.IndexOf(vbCrLf & vbCrLf)).Split("--")(0))
    End Function

    <Fact>
    Public Sub ConnectionTestReportsEachCapability()
        ' Outlook:=True gives the service its outlook folder, so the Outlook import is expected to
        ' be reported ok along with the four default formats.
        Using objPhone As New Phone(), objService = StartService(objPhone, Outlook:=True)
            Dim lstLines = RunTest(objPhone)
            Assert.Contains(lstLines, Function(l) l.StartsWith("Network ... available"))
            Assert.Contains("Web service reachable ... yes", lstLines)
            Assert.Contains("Connection state: Success", lstLines)
            Assert.Contains("Ping web service ... ok", lstLines)
            For Each strStep In {"Import to Outlook", "Export to CSV", "Export to XML", "Export to vCard", "Export to QR code"}
                Assert.Contains(strStep & " ... ok", lstLines)
            Next
            Assert.True(objPhone.Find(Of CheckBox)("chkOutlook").IsEnabled)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectionTestDisablesWhatTheServiceDoesNotOffer()
        ' The saved settings choose CSV, the Outlook import and an address, so the test must
        ' disable and uncheck what a service offering only qrcode and no Outlook folder lacks.
        Dim dicSettings As New Dictionary(Of String, Object) From {{"ExportCSV", True}, {"ImportOutlook", True}, {"ExportEMail", "me@example.com"}}
        Using objPhone As New Phone(Settings:=dicSettings), objService = StartService(objPhone, Formats:="qrcode")
            Dim lstLines = RunTest(objPhone)
            Assert.Contains("Import to Outlook ... not ok", lstLines)
            Assert.Contains("Export to CSV ... not ok", lstLines)
            Assert.Contains("Export to vCard ... not ok", lstLines)
            Assert.Contains("Export to QR code ... ok", lstLines)
            Assert.False(objPhone.Find(Of RadioButton)("optCSV").IsEnabled)
            Assert.False(objPhone.Find(Of RadioButton)("optCSV").IsChecked)
            Assert.False(objPhone.Find(Of RadioButton)("optVCARD").IsEnabled)
            Assert.True(objPhone.Find(Of RadioButton)("optQRCode").IsEnabled)
            Assert.False(objPhone.Find(Of CheckBox)("chkOutlook").IsEnabled)
            Assert.False(objPhone.Find(Of CheckBox)("chkOutlook").IsChecked)

            ' After the popup is closed, the address field stays enabled and keeps the saved
            ' address while a mailed format is still offered; compare
            ' OutlookImportAloneNeedsNoEmailAddress, where none is.
            objPhone.Find(Of Border)("btnClosePopupTextMessage").RaiseMouseLeftButtonDown()
            Assert.True(objPhone.Find(Of TextBox)("txtEmailAddress").IsEnabled)
            Assert.Equal("me@example.com", objPhone.Find(Of TextBox)("txtEmailAddress").Text)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectionTestStopsWhenNothingListensOrTheUrlIsEmpty()
        Using objPhone As New Phone()
            ' Starting and disposing the service at once leaves txtUrl holding a URL on which
            ' nothing listens.
            Dim objService = StartService(objPhone)
            objService.Dispose()
            Dim lstLines = RunTest(objPhone)
            Assert.Contains("Web service reachable ... no", lstLines)
            ' No Ping line may appear: the test must stop once the service is found unreachable.
            Assert.DoesNotContain(lstLines, Function(l) l.StartsWith("Ping"))

            ' WebService is checked directly with the dead URL and with an empty one; each must
            ' return False, because an exception would fail the test.
            Dim objWebService As New WebService(objPhone.Find(Of TextBox)("txtUrl").Text)
            Assert.False(objWebService.IsAvailable())
            Assert.False(objWebService.CanConnectToWebService())
            Assert.False(New WebService("").IsAvailable())
            Assert.False(New WebService("").CanConnectToWebService())
        End Using
    End Sub

    <Fact>
    Public Sub ExportMailsTheChosenContactsAndDetailsAsCsv()
        ' The settings pick CSV and an address and switch off phone numbers.
        Dim dicSettings As New Dictionary(Of String, Object) From {{"ExportCSV", True}, {"ExportEMail", "me@example.com"}, {"ExportPhoneNumbers", False}}
        Using objPhone As New Phone(Settings:=dicSettings), objService = StartService(objPhone)
            ' The connection test runs first because the export refuses to start without it (see
            ' ExportStopsAtItsOwnChecks).
            RunTest(objPhone)
            Dim lstLines = Export(objPhone, "Export finished.")
            Assert.Contains("Connection test passed.", lstLines)
            Assert.Contains(" -> Last1, First1 ... ok", lstLines)
            Assert.DoesNotContain(lstLines, Function(l) l.Contains("Photo"))
            Assert.Equal("Export finished.", lstLines.Last())

            Dim strMail = Mail(objPhone)
            Assert.Contains("To: me@example.com", strMail)
            Dim strCsv = Text.Encoding.UTF8.GetString(Attachment(strMail, "contacts.csv"))
            Assert.StartsWith("Addresses,Birthdays,Childrens,Companies,CompleteName,DisplayName,EMailAddresses,Notes,PhoneNumbers,Photo", strCsv)
            ' Fields holding a comma are quoted and inner quotes doubled: the note Note, "quoted"
            ' becomes "Note, ""quoted""" in the CSV, and the VB literal doubles each quote again.
            Assert.Contains(",,,,""First1, Last1"",Contact 1,""contact1@example.com, Personal"",""Note, """"quoted"""""",,,,", strCsv)
            ' Four non-empty lines are the header plus one row for each of the default phone's
            ' three contacts, the same three that reach Outlook in the tests below.
            Assert.Equal(4, strCsv.Split(vbCrLf, StringSplitOptions.RemoveEmptyEntries).Length)
        End Using
    End Sub

    <Fact>
    Public Sub ExportSendsPhotosInChunksAndImportsIntoOutlook()
        Dim dicSettings As New Dictionary(Of String, Object) From {{"ExportVCARD", True}, {"ExportEMail", "me@example.com"}, {"ImportOutlook", True}, {"OutlookFolderName", "Phone"}, {"ClearFolder", True}}
        Using objPhone As New Phone(Settings:=dicSettings), objService = StartService(objPhone, Outlook:=True)
            ' A file left in the Outlook folder beforehand: with ClearFolder set, only the three
            ' exported contacts may remain there after the import.
            Dim strOldContact = Path.Combine(objPhone.Folder, "outlook", "Phone", "old.vcf")
            Directory.CreateDirectory(Path.GetDirectoryName(strOldContact))
            File.WriteAllText(strOldContact, "")
            RunTest(objPhone)
            Dim lstLines = Export(objPhone, "Export finished.")
            Assert.Contains("    Photo .ok", lstLines)
            Assert.Equal("Export finished.", lstLines.Last())

            Assert.Contains("contacts.vcf", Mail(objPhone))
            Dim lstOutlook = Directory.GetFiles(Path.Combine(objPhone.Folder, "outlook", "Phone")).Select(AddressOf File.ReadAllText).ToList()
            Assert.Equal(3, lstOutlook.Count)
            ' Folded vCard lines continue after CRLF plus a space; removing those pairs joins the
            ' Base64 photo back into one line before it is split out.
            Dim strVCard = lstOutlook.Single(Function(v) v.Contains("FN:Contact 1")).Replace(vbCrLf & " ", "")
            Dim strPhoto = strVCard.Split("PHOTO;ENCODING=b:")(1).Split(vbCrLf)(0)
            ' The expected photo is 4000 bytes counting 0 to 255 over and over, so the decoded
            ' photo must match byte for byte, and its order shows that the chunks were joined in
            ' sequence.
            Assert.Equal(Enumerable.Range(0, 4000).Select(Function(b) CByte(b Mod 256)), Convert.FromBase64String(strPhoto))
            Assert.Contains("TEL;TYPE=Mobile:+49 30 1", strVCard)
        End Using
    End Sub

    <Fact>
    Public Sub OutlookImportAloneNeedsNoEmailAddress()
        ' With Formats none, no mailed format is offered, so the address field is disabled and
        ' empty after the test, and the Outlook import alone must succeed.
        Using objPhone As New Phone(), objService = StartService(objPhone, Formats:="none", Outlook:=True)
            RunTest(objPhone)
            objPhone.Find(Of Border)("btnClosePopupTextMessage").RaiseMouseLeftButtonDown()
            Assert.False(objPhone.Find(Of TextBox)("txtEmailAddress").IsEnabled)
            Assert.Equal("", objPhone.Find(Of TextBox)("txtEmailAddress").Text)

            objPhone.Find(Of CheckBox)("chkOutlook").IsChecked = True
            objPhone.Find(Of TextBox)("txtOutlookFolderName").Text = "Team"
            Assert.Equal("Export finished.", Export(objPhone, "Export finished.").Last())
            Assert.Equal(3, Directory.GetFiles(Path.Combine(objPhone.Folder, "outlook", "Team")).Length)
            ' out\mail must exist, or GetFiles throws, yet stay empty because no mail is sent.
            Assert.Empty(Directory.GetFiles(Path.Combine(objPhone.Folder, "out", "mail")))
        End Using
    End Sub

    <Fact>
    Public Sub TheTrialExportsTenContactsAndStillEndsTheExport()
        Dim dicSettings As New Dictionary(Of String, Object) From {{"ExportQRCode", True}, {"ExportEMail", "me@example.com"}}
        ' Twelve contacts in the trial: only ten get an ok line and a QR image in the mail, Export
        ' finished. is still logged, and the trial notice comes after it, so Export waits for that
        ' notice.
        Using objPhone As New Phone(ContactCount:=12, Settings:=dicSettings), objService = StartService(objPhone)
            RunTest(objPhone)
            Dim lstLines = Export(objPhone, "at most 10")
            Assert.Equal(10, lstLines.Where(Function(l) l.StartsWith(" -> ") AndAlso l.EndsWith("ok")).Count())
            Assert.Contains("Export finished.", lstLines)
            Assert.Equal("The trial version exports at most 10 contacts.", lstLines.Last())
            Dim strMail = Mail(objPhone)
            Assert.Contains("contact10.png", strMail)
            Assert.DoesNotContain("contact11.png", strMail)
        End Using
    End Sub

    <Fact>
    Public Sub ExportStopsAtItsOwnChecks()
        Using objPhone As New Phone()
            ' With no format and no Outlook import chosen, the first check stops the export; each
            ' later step removes the cause of one check and expects the next: format, details,
            ' address, connection test.
            Assert.Contains("or choose the import to Outlook.", Export(objPhone, "or choose"))

            objPhone.Find(Of RadioButton)("optXML").IsChecked = True
            objPhone.Find(Of TextBox)("txtEmailAddress").Text = "me@example.com"
            objPhone.Click("btnNonContactDetails")
            Assert.Contains("Choose at least one contact detail.", Export(objPhone, "contact detail."))

            objPhone.Click("btnAllContactDetails")
            ' An address with no dot after the @ must be rejected.
            objPhone.Find(Of TextBox)("txtEmailAddress").Text = "me@example"
            Assert.Contains("Enter a valid e-mail address.", Export(objPhone, "valid e-mail"))

            objPhone.Find(Of TextBox)("txtEmailAddress").Text = "me@example.com"
            Assert.Contains("Run the connection test (test) first.", Export(objPhone, "Run the connection"))
        End Using
        ' With no contacts, choosing the Outlook import passes the format check and needs no
        ' address, so the contact check is reached.
        Using objPhone As New Phone(ContactCount:=0)
            objPhone.Find(Of CheckBox)("chkOutlook").IsChecked = True
            Assert.Contains("Choose at least one contact.", Export(objPhone, "one contact."))
        End Using
    End Sub

    <Fact>
    Public Sub AnExceptionInTheExportIsReportedToTheService()
        Dim dicSettings As New Dictionary(Of String, Object) From {{"ExportXML", True}, {"ExportEMail", "me@example.com"}}
        Using objPhone As New Phone(ContactCount:=1, Settings:=dicSettings), objService = StartService(objPhone)
            RunTest(objPhone)
            ' Rewriting the contacts file after the connection test gives one contact whose
            ' address has a Kind but no PhysicalAddress, and the export must then fail at its
            ' Addresses step.
            File.WriteAllText(Microsoft.Phone.UserData.Contacts.FilePath, "[{""DisplayName"":""Contact 1"",""Addresses"":[{""Kind"":""Home""}]}]")
            Dim lstLines = Export(objPhone, "Export failed.")
            Assert.Contains(lstLines, Function(l) l.StartsWith("Error on Step: Addresses"))

            Dim strLog = Path.Combine(objPhone.Folder, "out", "exceptions.log")
            ' exceptions.log may appear only after the page reports the failure, so the test polls
            ' for up to about ten seconds (100 tries of 100 ms).
            For intTry = 1 To 100
                If File.Exists(strLog) Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.StartsWith("Error on Step: Addresses", File.ReadAllText(strLog))
        End Using
    End Sub

End Class
