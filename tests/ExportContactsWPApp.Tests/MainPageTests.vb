''' <summary>
''' Drives MainPage through the Phone harness and checks what the page shows, what it keeps after a
''' restart and what it prints. Each test builds a fresh Phone, which writes three contacts and any
''' given settings into a temporary folder and then builds App and MainPage. Tests find controls by
''' their XAML names, tap app bar buttons by their current caption, and read either the popup's
''' lines or the captured console output. The trial flag is a shared static that a test may set
''' before building its Phone, and Dispose sets it back to True.
''' </summary>
Public Class MainPageTests

    <Fact>
    Public Sub StartListsTheContactsCheckedAndRestoresTheSavedSettings()
        ' These keys are written to settings.json before the page is built, so the assertions
        ' below show how each stored value comes back: "de" selects German, ExportXML True selects
        ' optXML over optCSV, and "private" selects the private endpoint with its URL.
        Dim dicSettings As New Dictionary(Of String, Object) From {
            {"Language", "de"}, {"ExportXML", True}, {"ExportEMail", "me@example.com"}, {"CheckedURL", "private"},
            {"PrivateURL", "http://127.0.0.1:1/"}, {"ExportNotes", False}, {"ImportOutlook", True}, {"OutlookFolderName", "Phone"}}
        Using objPhone As New Phone(Settings:=dicSettings)
            Assert.Equal({"Contact 1", "Contact 2", "Contact 3"}, objPhone.Contacts.Select(Function(c) c.Content.ToString()))
            ' The contacts start checked, with no checked state given in the stored settings.
            Assert.All(objPhone.Contacts, Sub(c) Assert.True(c.IsChecked))

            Assert.True(objPhone.Find(Of RadioButton)("optGerman").IsChecked)
            Assert.True(objPhone.Find(Of RadioButton)("optXML").IsChecked)
            Assert.False(objPhone.Find(Of RadioButton)("optCSV").IsChecked)
            Assert.Equal("me@example.com", objPhone.Find(Of TextBox)("txtEmailAddress").Text)
            Assert.True(objPhone.Find(Of RadioButton)("optPrivateURL").IsChecked)
            Assert.True(objPhone.Find(Of TextBox)("txtUrl").IsEnabled)
            Assert.Equal("http://127.0.0.1:1/", objPhone.Find(Of TextBox)("txtUrl").Text)
            Assert.False(objPhone.Find(Of CheckBox)("chkNotes").IsChecked)
            ' The dictionary has no key for chkPhotos, yet it is expected to be checked.
            Assert.True(objPhone.Find(Of CheckBox)("chkPhotos").IsChecked)
            Assert.True(objPhone.Find(Of CheckBox)("chkOutlook").IsChecked)
            Assert.Equal("Phone", objPhone.Find(Of TextBox)("txtOutlookFolderName").Text)
            ' The captions follow the stored language, so TapBar in this page would need these
            ' German texts.
            Assert.Equal({"info", "bewerten", "testen", "exportieren"}, objPhone.Page.ApplicationBar.Buttons.Select(Function(b) b.Text))
        End Using
    End Sub

    <Fact>
    Public Sub SettingsOfAnExportOutliveARestart()
        ' With no Settings argument, no settings file is written, so this test starts from the
        ' page's defaults.
        Using objPhone As New Phone()
            Assert.True(objPhone.Find(Of RadioButton)("optPublicURL").IsChecked)
            objPhone.Find(Of RadioButton)("optQRCode").IsChecked = True
            objPhone.Find(Of CheckBox)("chkBirthdays").IsChecked = False
            ' The changes above are made before the export tap, and the checks after Start expect
            ' them to have been kept.
            objPhone.TapBar("export")

            ' Start builds a new App and MainPage on the same folder, which acts as a restart of
            ' the app.
            objPhone.Start()
            Assert.True(objPhone.Find(Of RadioButton)("optQRCode").IsChecked)
            Assert.False(objPhone.Find(Of CheckBox)("chkBirthdays").IsChecked)
            ' The web sites box was not touched, and it is still checked after the restart.
            Assert.True(objPhone.Find(Of CheckBox)("chkWebSites").IsChecked)
        End Using
    End Sub

    <Fact>
    Public Sub InfoShowsNameVersionAndTrial()
        Using objPhone As New Phone()
            objPhone.TapBar("info")
            ' WaitFor polls the popup lines for up to 30 seconds, so the info text may arrive
            ' after TapBar returns.
            Dim lstLines = objPhone.WaitFor("Trial version")
            Assert.True(objPhone.Find(Of Primitives.Popup)("popTextMessage").IsOpen)
            Assert.Contains("Name: ExportContactsWPApp", lstLines)
            ' Only the prefix is fixed, so the version may carry more parts after 1.0.0.
            Assert.Contains(lstLines, Function(l) l.StartsWith("Version: 1.0.0"))
        End Using
    End Sub

    <Fact>
    Public Sub VoteOpensTheStoresReviewPage()
        Using objPhone As New Phone()
            objPhone.TapBar("vote")
            ' Output holds everything that message boxes and launchers printed to the captured
            ' console.
            Assert.Contains("[store] review page", objPhone.Output)
        End Using
    End Sub

    <Fact>
    Public Sub HelpShowsItsTitleAndText()
        Using objPhone As New Phone()
            ' Help opens on a mouse press on a Border, not a Button, and it prints as "[title]
            ' text".
            objPhone.Find(Of Border)("btnKontaktdetailsInfo").RaiseMouseLeftButtonDown()
            Assert.Contains("[Contact details] Choose which details", objPhone.Output)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingThePopupKeepsTheEMailFieldWhileAFormatForItIsOffered()
        Using objPhone As New Phone()
            objPhone.TapBar("info")
            objPhone.Find(Of Image)("imgClosePopupTextMessage").RaiseMouseLeftButtonDown()
            Assert.False(objPhone.Find(Of Primitives.Popup)("popTextMessage").IsOpen)
            ' Closing the popup must leave the e-mail box enabled.
            Assert.True(objPhone.Find(Of TextBox)("txtEmailAddress").IsEnabled)
        End Using
    End Sub

    <Fact>
    Public Sub EMailChooserFillsTheEMailFieldAndCancelLeavesIt()
        Using objPhone As New Phone()
            objPhone.Click("btnChooseEMail")
            ' The chooser prints its entries with numbers, and entry 2 comes from the second
            ' generated contact.
            Assert.Contains("2: contact2@example.com", objPhone.Output)
            EmailAddressChooserTask.Shown.Choose(2)
            Assert.Equal("contact2@example.com", objPhone.Find(Of TextBox)("txtEmailAddress").Text)

            objPhone.Click("btnChooseEMail")
            ' Choose(0) is the cancel case, and the field keeps the address chosen before.
            EmailAddressChooserTask.Shown.Choose(0)
            Assert.Equal("contact2@example.com", objPhone.Find(Of TextBox)("txtEmailAddress").Text)
        End Using
    End Sub

    <Fact>
    Public Sub EndpointChoiceEnablesTheUrlBoxForPrivateOnly()
        Using objPhone As New Phone()
            Assert.False(objPhone.Find(Of TextBox)("txtUrl").IsEnabled)
            objPhone.Find(Of RadioButton)("optPrivateURL").IsChecked = True
            Assert.True(objPhone.Find(Of TextBox)("txtUrl").IsEnabled)
            ' The two endpoint options exclude each other, so checking one clears the other.
            Assert.False(objPhone.Find(Of RadioButton)("optPublicURL").IsChecked)
            objPhone.Find(Of RadioButton)("optPublicURL").IsChecked = True
            Assert.False(objPhone.Find(Of TextBox)("txtUrl").IsEnabled)
        End Using
    End Sub

    <Fact>
    Public Sub LanguageSwitchesTheTextsAndTheAppBar()
        Using objPhone As New Phone()
            ' Switching the language relabels the app bar at once, with no restart.
            objPhone.Find(Of RadioButton)("optGerman").IsChecked = True
            Assert.Equal({"info", "bewerten", "testen", "exportieren"}, objPhone.Page.ApplicationBar.Buttons.Select(Function(b) b.Text))
            objPhone.TapBar("info")
            Assert.Contains("Testversion", objPhone.WaitFor("Testversion"))

            objPhone.Find(Of RadioButton)("optEnglish").IsChecked = True
            Assert.False(objPhone.Find(Of RadioButton)("optGerman").IsChecked)
            ' After switching back, the last button reads "export" again.
            Assert.Equal("export", objPhone.Page.ApplicationBar.Buttons.Last().Text)
        End Using
    End Sub

    <Fact>
    Public Sub AllAndNoneForContactsAndDetailsWithTheTrialsRefusal()
        Using objPhone As New Phone()
            ' Cast gives a lazy query over Items, so each later assertion reads the boxes' current
            ' state.
            Dim lstDetails = objPhone.Find(Of ListBox)("lbxContactdetails").Items.Cast(Of CheckBox)()
            objPhone.Click("btnNonContactDetails")
            ' There are 11 detail check boxes, and "Non" unchecks all of them.
            Assert.Equal(11, lstDetails.Count)
            Assert.All(lstDetails, Sub(c) Assert.False(c.IsChecked))
            objPhone.Click("btnAllContactDetails")
            Assert.All(lstDetails, Sub(c) Assert.True(c.IsChecked))

            ' In the trial the "none" button only prints a refusal, and every contact stays
            ' checked.
            objPhone.Click("btnNonContacts")
            Assert.Contains("[Trial version] The trial version always exports all contacts", objPhone.Output)
            Assert.All(objPhone.Contacts, Sub(c) Assert.True(c.IsChecked))
        End Using
    End Sub

    <Fact>
    Public Sub TheTrialRefusesToUncheckAContact()
        Using objPhone As New Phone()
            ' The page turns this change back at once and prints a trial message.
            objPhone.Contacts(1).IsChecked = False
            Assert.True(objPhone.Contacts(1).IsChecked)
            Assert.Contains("[Trial version]", objPhone.Output)
        End Using
    End Sub

    <Fact>
    Public Sub TheFullVersionLetsContactsBeUnchecked()
        ' The flag is static and is set before the Phone is built, so the page starts as the full
        ' version; Dispose sets it back to True for later tests.
        Microsoft.Phone.Marketplace.LicenseInformation.Trial = False
        Using objPhone As New Phone()
            objPhone.Contacts(1).IsChecked = False
            Assert.False(objPhone.Contacts(1).IsChecked)
            objPhone.Click("btnNonContacts")
            Assert.All(objPhone.Contacts, Sub(c) Assert.False(c.IsChecked))
            objPhone.Click("btnAllContacts")
            Assert.All(objPhone.Contacts, Sub(c) Assert.True(c.IsChecked))
            objPhone.TapBar("info")
            Assert.Contains("Full version", objPhone.WaitFor("Full version"))
            ' No trial message may appear anywhere in this test's output.
            Assert.DoesNotContain("[Trial version]", objPhone.Output)
        End Using
    End Sub

End Class
