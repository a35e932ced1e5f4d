Imports System.Windows
Imports System.Windows.Markup
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Imports System.Windows.Media
Imports System.Reflection
Imports System.Threading

Imports System.IO.IsolatedStorage

Imports Microsoft.Phone
Imports Microsoft.Phone.Controls
Imports Microsoft.Phone.Tasks
Imports Microsoft.Phone.Shell
Imports Microsoft.Phone.UserData
Imports Microsoft.Phone.Marketplace
Imports Microsoft.Phone.Net.NetworkInformation

Imports ExportContacts_WPApp.My.Resources


Partial Public Class MainPage
    Inherits PhoneApplicationPage

    ''' <summary>
    ''' Holds the chooser started by btnChooseEMail_Click. Because the field is declared WithEvents,
    ''' the Handles clause on _EmailAddressChooserTask_Completed moves to each new instance assigned
    ''' here, so only the latest chooser reports back.
    ''' </summary>
    Private WithEvents _EmailAddressChooserTask As EmailAddressChooserTask = Nothing

    ''' <summary>
    ''' Contacts object of the most recent search. LoadContacts and StartExport each assign a fresh
    ''' instance and attach their own SearchCompleted handler with AddHandler, so the startup list
    ''' search and the export search report to different methods.
    ''' </summary>
    Private WithEvents _Contacts As Contacts = Nothing
    ''' <summary>
    ''' Describes one export run. btnExport_Click builds it on the UI thread, and StartExport and
    ''' the export search handler read it. Its Guid is passed to every DoExport and DoExportPhoto
    ''' call of the run, and the whole object goes to EndExport.
    ''' </summary>
    Private _ExportData As ExportContacts_ServiceReference.ExportData = Nothing

    ''' <summary>
    ''' Holds the DisplayName text of each checked contact box. The export handler selects device
    ''' contacts by matching DisplayName against this list, so two contacts that share a display
    ''' name are both sent when that name is present.
    ''' </summary>
    Private _ExportContacts As List(Of String) = Nothing
    ''' <summary>
    ''' Holds the control Names of the checked detail boxes, such as "chkAddresses", not their
    ''' captions. The string literals tested in myContactsExport_SearchCompleted must match these
    ''' XAML names exactly, or that detail is skipped without any message.
    ''' </summary>
    Private _ExportDetails As List(Of String) = Nothing

    ''' <summary>
    ''' Endpoint used when the public option is selected, and the fallback when the export handler
    ''' finds no service object.
    ''' </summary>
    Private _WebServiceURL As String = "https://export-service.example:49998/ExportContactsService"
    ''' <summary>
    ''' Client used for testing, exporting and error reporting. btnTest_Click and btnExport_Click
    ''' replace it according to the endpoint option. Every catch block in this class reports through
    ''' it only when it is not Nothing.
    ''' </summary>
    Private _WebService As WebService = Nothing
    ''' <summary>
    ''' Starts as True, so the page behaves as a trial until the constructor reads the license. If
    ''' the constructor throws before that read, the trial limits stay in force for the whole
    ''' session.
    ''' </summary>
    Private _IsTrial As Boolean = True
    ''' <summary>
    ''' Written only by StartTest: False at its start and on any exception, True once every check
    ''' has run. StartExport stops before sending unless it is True, so a completed test must come
    ''' before an export in the same session.
    ''' </summary>
    Private _IsTested As Boolean = False

    ' Konstruktor
    Public Sub New()

        ' Initialisierung von InitializeComponent aufrufen
        InitializeComponent()

        Dim objLUI As LicenseInformation = Nothing

        ' The order matters here. The service client is created first, so failures later in this
        ' block can be reported. Settings are restored before the app bar is built, so the bar
        ' labels use the restored language. The contact search is started before the theme images
        ' are set, and its results arrive later through myContactsLoad_SearchCompleted.
        Try
            Me._WebService = New WebService(Me._WebServiceURL)
            objLUI = New LicenseInformation()
            ' Replaces the trial default with the license state reported by the platform.
            Me._IsTrial = objLUI.IsTrial

            '" Voreinstellungen wiederherstellen
            LoadSettings()

            '' Anwendungsleiste erzeugen
            CreateApplicationBar()

            ' Kontakte auflisten
            LoadContacts()

            ' A white PhoneBackgroundBrush is treated as the light theme, which selects the image
            ' variants whose names end in "2". Any other background color takes the plain
            ' variants. The border and popup brushes below follow the theme resources in both
            ' cases.
            If CType(Application.Current.Resources("PhoneBackgroundBrush"), SolidColorBrush).Color = Colors.White Then

                Me.imgEndpointInfo.Source = New BitmapImage(New Uri("/Images/question2.png", UriKind.Relative))
                Me.imgExportformatInfo.Source = New BitmapImage(New Uri("/Images/question2.png", UriKind.Relative))
                Me.imgKontakteInfo.Source = New BitmapImage(New Uri("/Images/question2.png", UriKind.Relative))
                Me.imgKontaktdetailsInfo.Source = New BitmapImage(New Uri("/Images/question2.png", UriKind.Relative))
                Me.imgOutlookInfo.Source = New BitmapImage(New Uri("/Images/question2.png", UriKind.Relative))
                Me.imgLanguageInfo.Source = New BitmapImage(New Uri("/Images/question2.png", UriKind.Relative))

                Me.imgClosePopupTextMessage.Source = New BitmapImage(New Uri("/Images/close2.png", UriKind.Relative))

            Else

                Me.imgEndpointInfo.Source = New BitmapImage(New Uri("/Images/question.png", UriKind.Relative))
                Me.imgExportformatInfo.Source = New BitmapImage(New Uri("/Images/question.png", UriKind.Relative))
                Me.imgKontakteInfo.Source = New BitmapImage(New Uri("/Images/question.png", UriKind.Relative))
                Me.imgKontaktdetailsInfo.Source = New BitmapImage(New Uri("/Images/question.png", UriKind.Relative))
                Me.imgOutlookInfo.Source = New BitmapImage(New Uri("/Images/question.png", UriKind.Relative))
                Me.imgLanguageInfo.Source = New BitmapImage(New Uri("/Images/question.png", UriKind.Relative))

                Me.imgClosePopupTextMessage.Source = New BitmapImage(New Uri("/Images/close.png", UriKind.Relative))

            End If

            ' The info buttons and the popup take their brushes from the current theme resources
            ' rather than fixed colors, so they match whichever theme was detected above.
            Me.btnEndpointInfo.BorderBrush = CType(Application.Current.Resources("PhoneForegroundBrush"), Brush)
            Me.btnExportformatInfo.BorderBrush = CType(Application.Current.Resources("PhoneForegroundBrush"), Brush)
            Me.btnKontakteInfo.BorderBrush = CType(Application.Current.Resources("PhoneForegroundBrush"), Brush)
            Me.btnKontaktdetailsInfo.BorderBrush = CType(Application.Current.Resources("PhoneForegroundBrush"), Brush)
            Me.btnOutlookInfo.BorderBrush = CType(Application.Current.Resources("PhoneForegroundBrush"), Brush)
            Me.btnLanguageInfo.BorderBrush = CType(Application.Current.Resources("PhoneForegroundBrush"), Brush)

            Me.btnClosePopupTextMessage.Background = CType(Application.Current.Resources("PhoneBackgroundBrush"), Brush)
            Me.btnClosePopupTextMessage.BorderBrush = CType(Application.Current.Resources("PhoneForegroundBrush"), Brush)
            Me.grdTextMessage.Background = CType(Application.Current.Resources("PhoneBackgroundBrush"), Brush)
            Me.bdrTextMessage.BorderBrush = CType(Application.Current.Resources("PhoneForegroundBrush"), Brush)

        Catch ex As Exception
            ' If the WebService constructor itself threw, _WebService is still Nothing and the
            ' exception is dropped. Every other catch block in this class follows the same guarded
            ' pattern.
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Fills the shared text popup with the assembly name, its version and one license line, T063
    ''' for trial or T062 otherwise, and then opens the popup. CreateApplicationBar wires this to
    ''' the first app bar button.
    ''' </summary>
    Private Sub btnInfo_Click(sender As Object, e As EventArgs)

        Dim objAppINF As AssemblyName = Nothing

        Try

            Me.lbxTextMessage.Items.Clear()
            Me.lbxTextMessage.Items.Add("AppInfo")
            Me.lbxTextMessage.Items.Add("---------")
            ' AssemblyName parses the full display name of the running assembly, so Name and
            ' Version can be read as separate parts.
            objAppINF = New AssemblyName(Assembly.GetExecutingAssembly().FullName)
            Me.lbxTextMessage.Items.Add(LanguageTexts.T060 & objAppINF.Name)
            Me.lbxTextMessage.Items.Add(LanguageTexts.T061 & objAppINF.Version.ToString())

            If (Me._IsTrial = True) Then
                Me.lbxTextMessage.Items.Add(LanguageTexts.T063)
            Else
                Me.lbxTextMessage.Items.Add(LanguageTexts.T062)
            End If
            Me.popTextMessage.IsOpen = True

        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Launches the marketplace review task for this app. There is no Try block here, unlike the
    ''' other handlers.
    ''' </summary>
    Private Sub btnVote_Click(sender As Object, e As EventArgs)
        Dim rt As MarketplaceReviewTask = New MarketplaceReviewTask()
        rt.Show()
    End Sub

    ''' <summary>
    ''' Clears and opens the popup and rebuilds the service client for the selected endpoint. It
    ''' then runs StartTest on a new thread, so the UI thread stays free to process the Dispatcher
    ''' updates that StartTest posts.
    ''' </summary>
    Private Sub btnTest_Click(sender As Object, e As EventArgs)
        Try

            Me.lbxTextMessage.Items.Clear()
            Me.popTextMessage.IsOpen = True

            If (Me.optPublicURL.IsChecked) Then
                Me._WebService = New WebService(Me._WebServiceURL)
            Else
                Me._WebService = New WebService(Me.txtUrl.Text)
            End If

            Dim tdMyThread As Thread = New Thread(New ThreadStart(AddressOf StartTest))
            ' Marked as a background thread, so a test that is still running does not keep the
            ' process alive when the app exits.
            tdMyThread.IsBackground = True
            tdMyThread.Start()

        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Prepares an export run on the UI thread and then hands the work to StartExport on a
    ''' background thread. All control values are copied into _ExportData, _ExportContacts and
    ''' _ExportDetails here, because the worker thread reads only those fields.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs)
        Try

            Me.lbxTextMessage.Items.Clear()
            Me.popTextMessage.IsOpen = True

            ' Settings are saved before validation, so the choices made for this run are kept even
            ' when StartExport later rejects them.
            Me.SaveSettings()

            Me._ExportData = New ExportContacts_ServiceReference.ExportData()
            ' A new Guid on every click makes each export run a separate session on the service.
            Me._ExportData.Guid = Guid.NewGuid()

            ' The four format flags are copied independently. StartExport needs at least one of
            ' them together with a non-blank address, unless Outlook import is set.
            Me._ExportData.ExportToCSV = Me.optCSV.IsChecked
            Me._ExportData.ExportToXML = Me.optXML.IsChecked
            Me._ExportData.ExportToVCard = Me.optVCARD.IsChecked
            Me._ExportData.ExportToQRCode = Me.optQRCode.IsChecked
            Me._ExportData.SendToEMailAddress = Me.txtEmailAddress.Text

            Me._ExportData.ImportToOutlook = Me.chkOutlook.IsChecked
            Me._ExportData.ClearOutlookFolder = Me.chkClearFolder.IsChecked
            Me._ExportData.OutlookFolderName = Me.txtOutlookFolderName.Text

            '' Contacts
            Me._ExportContacts = New List(Of String)
            ' Every item in lbxContacts must be a CheckBox, as added by
            ' myContactsLoad_SearchCompleted. Its Content holds the contact's DisplayName.
            For Each chbbxCON As CheckBox In Me.lbxContacts.Items
                If (chbbxCON.IsChecked = True) Then
                    Me._ExportContacts.Add(chbbxCON.Content.ToString())
                End If
            Next

            '' Details
            Me._ExportDetails = New List(Of String)
            ' Uses the control Name rather than the caption, so the collected keys stay the same
            ' whichever language is active.
            For Each chbbxCON As CheckBox In Me.lbxContactdetails.Items
                If (chbbxCON.IsChecked = True) Then
                    Me._ExportDetails.Add(chbbxCON.Name)
                End If
            Next

            ' WebService an InstanzVariable 
            If (Me.optPublicURL.IsChecked) Then
                Me._WebService = New WebService(Me._WebServiceURL)
            Else
                Me._WebService = New WebService(Me.txtUrl.Text)
            End If

            ' StartExport runs off the UI thread. It reaches controls only through ShowMessage and
            ' the progress bar helpers, which post their work through the Dispatcher.
            Dim tdMyThread As Thread = New Thread(New ThreadStart(AddressOf StartExport))
            tdMyThread.IsBackground = True
            tdMyThread.Start()

        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

#Region "Info Clicks"

    ''' <summary>
    ''' Each info button shows one resource text with its caption. The texts are read from
    ''' LanguageTexts at click time, so they follow the language that is active when the button is
    ''' pressed.
    ''' </summary>
    Private Sub btnEndpointInfo_MouseLeftButtonDown(sender As Object, e As Input.MouseButtonEventArgs) Handles btnEndpointInfo.MouseLeftButtonDown
        MessageBox.Show(LanguageTexts.T014, LanguageTexts.T013, MessageBoxButton.OK)
    End Sub

    Private Sub btnExportformatInfo_MouseLeftButtonDown(sender As Object, e As Input.MouseButtonEventArgs) Handles btnExportformatInfo.MouseLeftButtonDown
        MessageBox.Show(LanguageTexts.T019, LanguageTexts.T018, MessageBoxButton.OK)
    End Sub

    Private Sub btnKontakteInfo_MouseLeftButtonDown(sender As Object, e As Input.MouseButtonEventArgs) Handles btnKontakteInfo.MouseLeftButtonDown
        MessageBox.Show(LanguageTexts.T090, LanguageTexts.T089, MessageBoxButton.OK)
    End Sub

    Private Sub btnKontaktdetailsInfo_MouseLeftButtonDown(sender As Object, e As Input.MouseButtonEventArgs) Handles btnKontaktdetailsInfo.MouseLeftButtonDown
        MessageBox.Show(LanguageTexts.T092, LanguageTexts.T091, MessageBoxButton.OK)
    End Sub

    Private Sub btnLanguageInfo_MouseLeftButtonDown(sender As Object, e As Input.MouseButtonEventArgs) Handles btnLanguageInfo.MouseLeftButtonDown
        MessageBox.Show(LanguageTexts.T028, LanguageTexts.T027, MessageBoxButton.OK)
    End Sub

    Private Sub btnOutlookInfo_MouseLeftButtonDown(sender As Object, e As Input.MouseButtonEventArgs) Handles btnOutlookInfo.MouseLeftButtonDown
        MessageBox.Show(LanguageTexts.T024, LanguageTexts.T023, MessageBoxButton.OK)
    End Sub


#End Region


    ''' <summary>
    ''' The popup's close button and its close image both lead to ClosePopup, so the email box is
    ''' re-evaluated however the popup is closed.
    ''' </summary>
    Private Sub btnClosePopupTextMessage_MouseLeftButtonDown(sender As Object, e As Input.MouseButtonEventArgs) Handles btnClosePopupTextMessage.MouseLeftButtonDown
        Me.ClosePopup()
    End Sub


    ''' <summary>
    ''' A new chooser is created on every click. Its Completed event reaches
    ''' _EmailAddressChooserTask_Completed through the WithEvents field.
    ''' </summary>
    Private Sub btnChooseEMail_Click(sender As Object, e As RoutedEventArgs) Handles btnChooseEMail.Click
        Try

            Me._EmailAddressChooserTask = New EmailAddressChooserTask()
            Me._EmailAddressChooserTask.Show()

        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub imgClosePopupTextMessage_MouseLeftButtonDown(sender As Object, e As Input.MouseButtonEventArgs) Handles imgClosePopupTextMessage.MouseLeftButtonDown
        Me.ClosePopup()
    End Sub

    ''' <summary>
    ''' Selecting the private endpoint makes the URL box editable and gives its label the normal
    ''' foreground color. btnTest_Click and btnExport_Click then read txtUrl.Text as the endpoint.
    ''' </summary>
    Private Sub optPrivateURL_Checked(sender As Object, e As RoutedEventArgs) Handles optPrivateURL.Checked
        Try
            Me.txtUrl.IsEnabled = True

            Me.lblUrl.Foreground = CType(Application.Current.Resources("PhoneForegroundBrush"), Brush)
        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Selecting the public endpoint locks the URL box and grays its label. The typed URL is kept,
    ''' and SaveSettings still stores it.
    ''' </summary>
    Private Sub optPublicURL_Checked(sender As Object, e As RoutedEventArgs) Handles optPublicURL.Checked
        Try
            Me.txtUrl.IsEnabled = False

            Me.lblUrl.Foreground = New SolidColorBrush(Colors.Gray)
        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Switching language refreshes the LanguageHelper resource and then rebuilds the app bar,
    ''' because the bar's button texts are copied from LanguageTexts when it is created.
    ''' LoadSettings also raises this handler at startup when it checks the option.
    ''' </summary>
    Private Sub optGerman_Checked(sender As Object, e As RoutedEventArgs) Handles optGerman.Checked
        Try
            '' RefreshLanguage
            CType(Application.Current.Resources("LanguageHelperResource"), LanguageHelper).RefreshResource("de")
            ' Anwendungsleiste erzeugen
            CreateApplicationBar()
        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' English counterpart of optGerman_Checked, with the same refresh-then-rebuild order.
    ''' </summary>
    Private Sub optEnglish_Checked(sender As Object, e As RoutedEventArgs) Handles optEnglish.Checked
        Try
            '' RefreshLanguage
            CType(Application.Current.Resources("LanguageHelperResource"), LanguageHelper).RefreshResource("en")
            ' Anwendungsleiste erzeugen
            CreateApplicationBar()
        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

#Region "Button Clicks"

    ''' <summary>
    ''' The detail buttons set every box in lbxContactdetails; unlike the contact list, the details
    ''' have no trial restriction.
    ''' </summary>
    Private Sub btnAllContactDetails_Click(sender As Object, e As RoutedEventArgs) Handles btnAllContactDetails.Click
        Me.SetItemCheckstate(Me.lbxContactdetails, True)
    End Sub


    Private Sub btnNonContactDetails_Click(sender As Object, e As RoutedEventArgs) Handles btnNonContactDetails.Click
        Me.SetItemCheckstate(Me.lbxContactdetails, False)
    End Sub

    ''' <summary>
    ''' Checking every contact is always allowed. Checking raises Checked and not Unchecked, so the
    ''' trial guard in CheckBox_Unchecked is not triggered.
    ''' </summary>
    Private Sub btnAllContacts_Click(sender As Object, e As RoutedEventArgs) Handles btnAllContacts.Click
        Me.SetItemCheckstate(Me.lbxContacts, True)
    End Sub

    Private Sub btnNonContacts_Click(sender As Object, e As RoutedEventArgs) Handles btnNonContacts.Click
        ' In trial mode, deselecting all contacts is refused with a message. CheckBox_Unchecked
        ' also reverts single unchecks, so a trial export always starts with every listed contact
        ' checked.
        If (Me._IsTrial = True) Then
            MessageBox.Show(LanguageTexts.T088, LanguageTexts.T087, MessageBoxButton.OK)
        Else
            Me.SetItemCheckstate(Me.lbxContacts, False)
        End If
    End Sub

#End Region


#Region "Methods"

    ''' <summary>
    ''' Runs on the background thread started by btnTest_Click. It checks the network, service
    ''' availability and the connection in turn; each of these stops the test on failure and leaves
    ''' _IsTested False. Five capability checks follow, which enable or disable the matching options
    ''' without stopping. Each result text is appended to the line of its check label.
    ''' </summary>
    Private Sub StartTest()
        Try

            Me.ShowMessage(LanguageTexts.T029)
            Me.ShowMessage(" ")
            ' Reset first, so a rerun that stops early blocks exporting even when an earlier test
            ' in the session passed.
            Me._IsTested = False

            ''' Teste
            '' Netzwerk ?
            Me.ShowMessage(LanguageTexts.T030)
            ' NetworkInterfaceType.None means no data connection at all. The test ends here, and
            ' the type name is shown only when a connection exists.
            If (NetworkInterface.NetworkInterfaceType = NetworkInterfaceType.None) Then
                Me.ShowMessage(LanguageTexts.T031, True)
                Me.ShowMessage(" ")
                Me.ShowMessage(LanguageTexts.T034)
                Exit Sub
            Else
                Me.ShowMessage(LanguageTexts.T032, True)
                Me.ShowMessage(LanguageTexts.T033 & NetworkInterface.NetworkInterfaceType.ToString())
            End If
            Me.ShowMessage(" ")

            '' WebService ?
            Me.ShowMessage(LanguageTexts.T035)

            ' When IsAvailable is False, the connection state is still shown before the test
            ' stops, which helps tell a missing service from an unreachable one.
            If (Me._WebService.IsAvailable = True) Then
                Me.ShowMessage(LanguageTexts.T036, True)
                Try
                    ' Reading ConnectionState can throw. The inner Try keeps that from ending the
                    ' whole test and shows the T065 text after the T038 prefix instead.
                    Me.ShowMessage(LanguageTexts.T038 & Me._WebService.ConnectionState.ToString())
                Catch ex As Exception
                    Me.ShowMessage(LanguageTexts.T038 & LanguageTexts.T065)
                End Try
                Me.ShowMessage(" ")
            Else
                Me.ShowMessage(LanguageTexts.T037, True)
                Try
                    Me.ShowMessage(LanguageTexts.T038 & Me._WebService.ConnectionState.ToString())
                Catch ex As Exception
                    Me.ShowMessage(LanguageTexts.T038 & LanguageTexts.T065)
                End Try
                Me.ShowMessage(" ")
                Me.ShowMessage(LanguageTexts.T034)
                Exit Sub
            End If

            '' Ping
            Me.ShowMessage(LanguageTexts.T053)
            ' The configured URL is shown in both branches, so the user can see which endpoint
            ' this check used.
            If (Me._WebService.CanConnectToWebService = False) Then
                Me.ShowMessage(LanguageTexts.T041, True)
                Me.ShowMessage(LanguageTexts.T057 & Me._WebService.WebServiceURL)
                Me.ShowMessage(" ")
                Me.ShowMessage(LanguageTexts.T034)
                Exit Sub
            Else
                Me.ShowMessage(LanguageTexts.T040, True)
                Me.ShowMessage(LanguageTexts.T057 & Me._WebService.WebServiceURL)
                Me.ShowMessage(" ")
            End If

            '' Outlook
            Me.ShowMessage(LanguageTexts.T039)
            ' When Outlook import is supported, its checkbox, folder box and label are enabled.
            ' When it is not, they are disabled and also cleared (unchecked, empty folder name),
            ' so an unsupported Outlook import is neither sent by the next export nor saved by
            ' SaveSettings.
            If (Me._WebService.CanImportToOutlook = True) Then
                Me.ShowMessage(LanguageTexts.T040, True)
                ' Control changes from this thread are queued on the UI dispatcher. They run in
                ' the order they were posted, but only after this thread has moved on.
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.chkOutlook.IsEnabled = True
                                          End Sub)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.chkClearFolder.IsEnabled = True
                                          End Sub)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.txtOutlookFolderName.IsEnabled = True
                                          End Sub)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.lblOutlookFolderName.Foreground = CType(Application.Current.Resources("PhoneForegroundBrush"), Brush)
                                          End Sub)
            Else
                Me.ShowMessage(LanguageTexts.T041, True)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.chkOutlook.IsEnabled = False

                                          End Sub)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.chkOutlook.IsChecked = False
                                          End Sub)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.chkClearFolder.IsEnabled = False
                                          End Sub)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.chkClearFolder.IsChecked = False
                                          End Sub)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.txtOutlookFolderName.IsEnabled = False
                                          End Sub)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.txtOutlookFolderName.Text = String.Empty
                                          End Sub)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.lblOutlookFolderName.Foreground = New SolidColorBrush(CType(Application.Current.Resources("PhoneDisabledColor"), Color))
                                          End Sub)
            End If
            '' CSV

            Me.ShowMessage(LanguageTexts.T042)
            ' Each format option is enabled or disabled to match the service, and it is unchecked
            ' when disabled. ClosePopup later reads these four IsEnabled states to decide whether
            ' the email address box stays usable.
            If (Me._WebService.CanExportCSV = True) Then
                Me.ShowMessage(LanguageTexts.T040, True)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.optCSV.IsEnabled = True
                                          End Sub)
            Else
                Me.ShowMessage(LanguageTexts.T041, True)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.optCSV.IsEnabled = False
                                          End Sub)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.optCSV.IsChecked = False
                                          End Sub)
            End If

            '' XML
            Me.ShowMessage(LanguageTexts.T043)
            If (Me._WebService.CanExportXML = True) Then
                Me.ShowMessage(LanguageTexts.T040, True)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.optXML.IsEnabled = True
                                          End Sub)
            Else
                Me.ShowMessage(LanguageTexts.T041, True)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.optXML.IsEnabled = False

                                          End Sub)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.optXML.IsChecked = False
                                          End Sub)
            End If

            '' VCard
            Me.ShowMessage(LanguageTexts.T064)
            If (Me._WebService.CanExportVCard = True) Then
                Me.ShowMessage(LanguageTexts.T040, True)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.optVCARD.IsEnabled = True
                                          End Sub)
            Else
                Me.ShowMessage(LanguageTexts.T041, True)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.optVCARD.IsEnabled = False
                                          End Sub)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.optVCARD.IsChecked = False
                                          End Sub)
            End If

            '' QRCode
            Me.ShowMessage(LanguageTexts.T094)
            If (Me._WebService.CanExportQRCode = True) Then
                Me.ShowMessage(LanguageTexts.T040, True)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.optQRCode.IsEnabled = True
                                          End Sub)
            Else
                Me.ShowMessage(LanguageTexts.T041, True)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.optQRCode.IsEnabled = False
                                          End Sub)
                Me.Dispatcher.BeginInvoke(Sub()
                                              Me.optQRCode.IsChecked = False
                                          End Sub)
            End If

            ' Reached only when none of the three early exits fired and no exception occurred.
            ' This is the only place that allows StartExport to proceed.
            Me._IsTested = True

            Me.ShowMessage(" ")
            Me.ShowMessage(LanguageTexts.T034)

        Catch ex As Exception

            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
            ' An exception in any check also marks the test as failed, so StartExport refuses to
            ' send.
            Me._IsTested = False
        End Try
    End Sub

    ''' <summary>
    ''' Validates the prepared run in a fixed order: destination, contacts, details, address format,
    ''' then the test flag. Each failure appends its result, shows an explanation and returns. Only
    ''' when every check passes does it start a full contact search, and the sending itself happens
    ''' in myContactsExport_SearchCompleted.
    ''' </summary>
    Private Sub StartExport()
        Try

            Me.ShowMessage(LanguageTexts.T047)

            ' Passes when any file format is chosen together with a non-blank address, or when
            ' Outlook import is set. For example, with CSV on, a blank address and Outlook off,
            ' every branch fails and the run stops in the Else branch.
            If (Me._ExportData.ExportToCSV) And (Not String.IsNullOrWhiteSpace(Me._ExportData.SendToEMailAddress)) Then
                Me.ShowMessage(LanguageTexts.T048, True)
            ElseIf ((Me._ExportData.ExportToXML) And (Not String.IsNullOrWhiteSpace(Me._ExportData.SendToEMailAddress))) Then
                Me.ShowMessage(LanguageTexts.T048, True)
            ElseIf ((Me._ExportData.ExportToVCard) And (Not String.IsNullOrWhiteSpace(Me._ExportData.SendToEMailAddress))) Then
                Me.ShowMessage(LanguageTexts.T048, True)
            ElseIf ((Me._ExportData.ExportToQRCode) And (Not String.IsNullOrWhiteSpace(Me._ExportData.SendToEMailAddress))) Then
                Me.ShowMessage(LanguageTexts.T048, True)
            ElseIf (Me._ExportData.ImportToOutlook = True) Then
                Me.ShowMessage(LanguageTexts.T048, True)
            Else
                Me.ShowMessage(LanguageTexts.T049, True)
                Me.ShowMessage(" ")
                Me.ShowMessage(LanguageTexts.T050)
                Me.ShowMessage(LanguageTexts.T051)
                Exit Sub
            End If

            '' Kontakte vorhanden?
            Me.ShowMessage(LanguageTexts.T082)
            ' The Nothing test covers a run in which btnExport_Click never built the list.
            If (Not Me._ExportContacts Is Nothing) AndAlso (Me._ExportContacts.Count > 0) Then
                Me.ShowMessage(LanguageTexts.T048, True)
            Else
                Me.ShowMessage(LanguageTexts.T049, True)
                Me.ShowMessage(" ")
                Me.ShowMessage(LanguageTexts.T083)
                Exit Sub
            End If

            '' Detailinformationen vorhanden?
            Me.ShowMessage(LanguageTexts.T084)
            ' At least one detail box must be checked. DisplayName alone is never sent as a
            ' complete export.
            If (Not Me._ExportDetails Is Nothing) AndAlso (Me._ExportDetails.Count > 0) Then
                Me.ShowMessage(LanguageTexts.T048, True)
            Else
                Me.ShowMessage(LanguageTexts.T049, True)
                Me.ShowMessage(" ")
                Me.ShowMessage(LanguageTexts.T085)
                Exit Sub
            End If

            'Email-Format korrekt ?
            Me.ShowMessage(LanguageTexts.T095)
            Dim rgxEMailAddressregEx As New System.Text.RegularExpressions.Regex("^[A-Z0-9._%-]+@[A-Z0-9.-]+\.[A-Z]{2,4}$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
            ' A blank address is accepted only when Outlook import is on. Any non-blank address
            ' must match the pattern, including when Outlook import is also selected.
            If (Me._ExportData.ImportToOutlook AndAlso String.IsNullOrWhiteSpace(Me._ExportData.SendToEMailAddress)) OrElse (rgxEMailAddressregEx.IsMatch(Me._ExportData.SendToEMailAddress) = True) Then
                Me.ShowMessage(LanguageTexts.T048, True)
            Else
                Me.ShowMessage(LanguageTexts.T049, True)
                Me.ShowMessage(" ")
                Me.ShowMessage(LanguageTexts.T096)
                Exit Sub
            End If

            ' This gate sits after the other checks, so a run that fails validation reports its
            ' real problem before any missing test is mentioned.
            If (Me._IsTested = True) Then
                Me.ShowMessage(LanguageTexts.T055)
            Else
                Me.ShowMessage(LanguageTexts.T056)
                Exit Sub
            End If


            '' Validieren abeschlossen, Daten übertragen !
            Me._Contacts = New Contacts()
            ' Searches all contacts with no filter. A new handler is attached to this new Contacts
            ' instance, so the export handler runs once per export.
            AddHandler Me._Contacts.SearchCompleted, AddressOf myContactsExport_SearchCompleted
            Me._Contacts.SearchAsync(Nothing, FilterKind.None, Nothing)
        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a service Contact for each device contact whose DisplayName was selected, copying
    ''' only the chosen details, and sends it with DoExport; selected photos follow in Base64
    ''' chunks. EndExport closes the run. strStep names the current stage, so an exception report
    ''' says where it happened.
    ''' </summary>
    Private Sub myContactsExport_SearchCompleted(sender As Object, e As ContactsSearchEventArgs)
        Dim intContactCounter As Integer
        Dim objExportContact As ExportContacts_ServiceReference.Contact = Nothing
        Dim intIndex As Integer
        Dim objContact As Contact = Nothing
        intIndex = 0
        intContactCounter = 0
        Dim strStep As String = Nothing
        Dim objAddress As ExportContacts_ServiceReference.ContactAddress
        Dim objCompany As ExportContacts_ServiceReference.ContactCompany
        Dim objEMailAddress As ExportContacts_ServiceReference.ContactEMailAddress
        Dim objPhoneNumber As ExportContacts_ServiceReference.ContactPhoneNumber
        Dim strPicture As String
        Dim bytPicture() As Byte
        Dim intChunkSize As Integer
        Dim stmPicture As System.IO.Stream

        Try
            strStep = "Kontakte überprüfen"
            ' When the device returns no contacts, the method stops without calling EndExport, so
            ' the service session for this Guid is never closed.
            If (e.Results Is Nothing) OrElse (e.Results.Count() = 0) Then
                Me.ShowMessage(" ")
                Me.ShowMessage(LanguageTexts.T054)
                Exit Sub
            End If

            Me.ShowMessage(" ")
            ' T044 receives the number of selected names, not the number of matches. For example,
            ' with 3 names checked, "%1" becomes "3".
            Me.ShowMessage(LanguageTexts.T044.Replace("%1", Me._ExportContacts.Count.ToString()))
            Me.ShowMessage(" ")

            strStep = "Process Contacts"
            For Each objContact In e.Results
                ' Contacts whose DisplayName is not in the selection are skipped entirely and are
                ' not counted toward the trial limit.
                If (Me._ExportContacts.Contains(objContact.DisplayName)) Then

                    intContactCounter += 1
                    ' The counter rises before the test. Matches 1 to 10 are sent, and the 11th
                    ' match calls EndExport and returns, so a trial run sends at most 10 contacts.
                    ' With 10 or fewer matches, the normal end path after the loop runs instead.
                    If (intContactCounter > 10) AndAlso (Me._IsTrial = True) Then
                        strStep = "end Export (Trial)"
                        If (Me._WebService.EndExport(Me._ExportData) = True) Then
                            Me.ShowMessage(" ")
                            Me.ShowMessage(LanguageTexts.T045)
                        Else
                            Me.ShowMessage(" ")
                            Me.ShowMessage(LanguageTexts.T046)
                        End If
                        Me.ShowMessage(" ")
                        Me.ShowMessage(LanguageTexts.T052)
                        Exit Sub
                    End If

                    strStep = "init Contact"
                    objExportContact = New ExportContacts_ServiceReference.Contact()

                    strStep = "DisplayName"
                    ' DisplayName is always copied, whatever details are selected, because photo
                    ' chunks and the service identify the contact by it.
                    objExportContact.DisplayName = objContact.DisplayName

                    strStep = "CompleteName for show on Display"
                    ' Builds the progress line. For example, LastName "B" and FirstName "A" give "
                    ' -> B, A ... ", and a blank last name gives " -> A ... ". The DoExport result
                    ' is later appended to this same line.
                    If (objContact.CompleteName Is Nothing) Then
                        Me.ShowMessage(" -> <unknown contact> ... ")
                    ElseIf (Not String.IsNullOrWhiteSpace(objContact.CompleteName.LastName)) Then
                        If (Not String.IsNullOrWhiteSpace(objContact.CompleteName.FirstName)) Then
                            Me.ShowMessage(" -> " & objContact.CompleteName.LastName & ", " & objContact.CompleteName.FirstName & " ... ")
                        Else
                            Me.ShowMessage(" -> " & objContact.CompleteName.LastName & " ... ")
                        End If
                    ElseIf (Not String.IsNullOrWhiteSpace(objContact.CompleteName.FirstName)) Then
                        Me.ShowMessage(" -> " & objContact.CompleteName.FirstName & " ... ")
                    Else
                        Me.ShowMessage(" -> <unknown contact> ... ")
                    End If

                    strStep = "Addresses"
                    ' Every detail block follows this pattern: it runs only when its checkbox name
                    ' was selected and the source collection is not empty. The target list is
                    ' created on the first item, so this method assigns a list only when there is
                    ' at least one entry.
                    If (Me._ExportDetails.Contains("chkAddresses")) AndAlso (Not objContact.Addresses Is Nothing) AndAlso (objContact.Addresses.Count() > 0) Then
                        For intIndex = 0 To objContact.Addresses.Count() - 1
                            If (objExportContact.Addresses Is Nothing) Then
                                objExportContact.Addresses = New List(Of ExportContacts_ServiceReference.ContactAddress)
                            End If
                            objAddress = New ExportContacts_ServiceReference.ContactAddress()
                            ' Each field comes from the PhysicalAddress of the address at
                            ' intIndex. The address Kind is sent as its enum name text through
                            ' ToString.
                            objAddress.AddressLine1 = objContact.Addresses.ElementAtOrDefault(intIndex).PhysicalAddress.AddressLine1
                            objAddress.AddressLine2 = objContact.Addresses.ElementAtOrDefault(intIndex).PhysicalAddress.AddressLine2
                            objAddress.Building = objContact.Addresses.ElementAtOrDefault(intIndex).PhysicalAddress.Building
                            objAddress.City = objContact.Addresses.ElementAtOrDefault(intIndex).PhysicalAddress.City
                            objAddress.Country = objContact.Addresses.ElementAtOrDefault(intIndex).PhysicalAddress.CountryRegion
                            objAddress.FloorLevel = objContact.Addresses.ElementAtOrDefault(intIndex).PhysicalAddress.FloorLevel
                            objAddress.Kind = objContact.Addresses.ElementAtOrDefault(intIndex).Kind.ToString()
                            objAddress.PostalCode = objContact.Addresses.ElementAtOrDefault(intIndex).PhysicalAddress.PostalCode
                            objAddress.State = objContact.Addresses.ElementAtOrDefault(intIndex).PhysicalAddress.StateProvince
                            objExportContact.Addresses.Add(objAddress)
                        Next
                    End If

                    strStep = "Birthdays"
                    If (Me._ExportDetails.Contains("chkBirthdays")) AndAlso (Not objContact.Birthdays Is Nothing) AndAlso (objContact.Birthdays.Count() > 0) Then
                        For intIndex = 0 To objContact.Birthdays.Count() - 1
                            If (objExportContact.Birthdays Is Nothing) Then
                                objExportContact.Birthdays = New List(Of DateTime)
                            End If
                            ' Birthdays are sent as DateTime values, not as formatted text.
                            objExportContact.Birthdays.Add(objContact.Birthdays.ElementAtOrDefault(intIndex))
                        Next
                    End If

                    strStep = "Childrens"
                    If (Me._ExportDetails.Contains("chkChildrens")) AndAlso (Not objContact.Children Is Nothing) AndAlso (objContact.Children.Count() > 0) Then
                        For intIndex = 0 To objContact.Children.Count() - 1
                            If (objExportContact.Childrens Is Nothing) Then
                                objExportContact.Childrens = New List(Of String)
                            End If
                            objExportContact.Childrens.Add(objContact.Children.ElementAtOrDefault(intIndex))
                        Next
                    End If

                    strStep = "Companies"
                    ' Each company gets its own service object, with four fields copied one by
                    ' one.
                    If (Me._ExportDetails.Contains("chkCompanies")) AndAlso (Not objContact.Companies Is Nothing) AndAlso (objContact.Companies.Count() > 0) Then
                        For intIndex = 0 To objContact.Companies.Count() - 1
                            objCompany = New ExportContacts_ServiceReference.ContactCompany()
                            If (objExportContact.Companies Is Nothing) Then
                                objExportContact.Companies = New List(Of ExportContacts_ServiceReference.ContactCompany)
                            End If
                            objCompany.CompanyName = objContact.Companies.ElementAtOrDefault(intIndex).CompanyName
                            objCompany.JobTitle = objContact.Companies.ElementAtOrDefault(intIndex).JobTitle
                            objCompany.OfficeLocation = objContact.Companies.ElementAtOrDefault(intIndex).OfficeLocation
                            objCompany.YomiCompanyName = objContact.Companies.ElementAtOrDefault(intIndex).YomiCompanyName
                            objExportContact.Companies.Add(objCompany)
                        Next
                    End If

                    strStep = "CompleteName"
                    ' The service name object is created whenever the detail is selected, even for
                    ' a contact without a CompleteName. In that case fixed placeholder strings are
                    ' sent as the first and last names.
                    If (Me._ExportDetails.Contains("chkCompleteName")) Then
                        If (objExportContact.CompleteName Is Nothing) Then
                            objExportContact.CompleteName = New ExportContacts_ServiceReference.ContactCompleteName()
                        End If
                        If (Not objContact.CompleteName Is Nothing) Then
                            objExportContact.CompleteName.FirstName = objContact.CompleteName.FirstName
                            objExportContact.CompleteName.LastName = objContact.CompleteName.LastName
                            objExportContact.CompleteName.MiddleName = objContact.CompleteName.MiddleName
                            objExportContact.CompleteName.NickName = objContact.CompleteName.Nickname
                            objExportContact.CompleteName.Suffix = objContact.CompleteName.Suffix
                            objExportContact.CompleteName.Title = objContact.CompleteName.Title
                            objExportContact.CompleteName.YoimFirstName = objContact.CompleteName.YomiFirstName
                            objExportContact.CompleteName.YoimLastName = objContact.CompleteName.YomiLastName
                        Else
                            objExportContact.CompleteName.FirstName = "FirstName_Placeholder"
                            objExportContact.CompleteName.LastName = "LastName_Placeholder"
                        End If
                    End If

                    strStep = "EMailAddresses"
                    If (Me._ExportDetails.Contains("chkEMailAddresses")) AndAlso (Not objContact.EmailAddresses Is Nothing) AndAlso (objContact.EmailAddresses.Count() > 0) Then
                        For intIndex = 0 To objContact.EmailAddresses.Count() - 1
                            objEMailAddress = New ExportContacts_ServiceReference.ContactEMailAddress()
                            If (objExportContact.EMailAddresses Is Nothing) Then
                                objExportContact.EMailAddresses = New List(Of ExportContacts_ServiceReference.ContactEMailAddress)
                            End If
                            ' The address Kind is sent as its enum name, in the same way as for
                            ' addresses and phone numbers.
                            objEMailAddress.EMailAddress = objContact.EmailAddresses.ElementAtOrDefault(intIndex).EmailAddress
                            objEMailAddress.Kind = objContact.EmailAddresses.ElementAtOrDefault(intIndex).Kind.ToString()
                            objExportContact.EMailAddresses.Add(objEMailAddress)
                        Next
                    End If

                    strStep = "Notes"
                    ' Notes, significant others and websites are all sent as plain strings via
                    ' ToString.
                    If (Me._ExportDetails.Contains("chkNotes")) AndAlso (Not objContact.Notes Is Nothing) AndAlso (objContact.Notes.Count() > 0) Then
                        For intIndex = 0 To objContact.Notes.Count() - 1
                            If (objExportContact.Notes Is Nothing) Then
                                objExportContact.Notes = New List(Of String)
                            End If
                            objExportContact.Notes.Add(objContact.Notes.ElementAtOrDefault(intIndex).ToString())
                        Next
                    End If

                    strStep = "PhoneNumbers"
                    If (Me._ExportDetails.Contains("chkPhoneNumbers")) AndAlso (Not objContact.PhoneNumbers Is Nothing) AndAlso (objContact.PhoneNumbers.Count() > 0) Then
                        For intIndex = 0 To objContact.PhoneNumbers.Count() - 1
                            objPhoneNumber = New ExportContacts_ServiceReference.ContactPhoneNumber()
                            If (objExportContact.PhoneNumbers Is Nothing) Then
                                objExportContact.PhoneNumbers = New List(Of ExportContacts_ServiceReference.ContactPhoneNumber)
                            End If
                            objPhoneNumber.Kind = objContact.PhoneNumbers.ElementAtOrDefault(intIndex).Kind.ToString()
                            objPhoneNumber.PhoneNumber = objContact.PhoneNumbers.ElementAtOrDefault(intIndex).PhoneNumber
                            objExportContact.PhoneNumbers.Add(objPhoneNumber)
                        Next
                    End If

                    strStep = "SignificantOthers"
                    If (Me._ExportDetails.Contains("chkSignificantOthers")) AndAlso (Not objContact.SignificantOthers Is Nothing) AndAlso (objContact.SignificantOthers.Count() > 0) Then
                        For intIndex = 0 To objContact.SignificantOthers.Count() - 1
                            If (objExportContact.SignificantOthers Is Nothing) Then
                                objExportContact.SignificantOthers = New List(Of String)
                            End If
                            objExportContact.SignificantOthers.Add(objContact.SignificantOthers.ElementAtOrDefault(intIndex).ToString())
                        Next
                    End If

                    strStep = "WebSites"
                    If (Me._ExportDetails.Contains("chkWebSites")) AndAlso (Not objContact.Websites Is Nothing) AndAlso (objContact.Websites.Count() > 0) Then
                        For intIndex = 0 To objContact.Websites.Count() - 1
                            If (objExportContact.WebSites Is Nothing) Then
                                objExportContact.WebSites = New List(Of String)
                            End If
                            objExportContact.WebSites.Add(objContact.Websites.ElementAtOrDefault(intIndex).ToString())
                        Next
                    End If

                    strStep = "ExportData"
                    ' When no client exists at this point, the public endpoint is used as the
                    ' fallback.
                    If (Me._WebService Is Nothing) Then
                        Me._WebService = New WebService(Me._WebServiceURL)
                    End If
                    ' The result is appended to the contact's progress line. A failed DoExport
                    ' does not stop the loop, so the remaining contacts are still sent.
                    If (Me._WebService.DoExport(Me._ExportData.Guid, objExportContact) = True) Then
                        Me.ShowMessage("ok", True)
                    Else
                        Me.ShowMessage("not ok", True)
                    End If

                    strStep = "Photos"
                    ' A photo is sent only when photos are selected, CSV is not the chosen format
                    ' and the contact has a picture.
                    If (Me._ExportDetails.Contains("chkPhotos")) AndAlso (Not Me._ExportData.ExportToCSV) AndAlso (Not objContact.GetPicture() Is Nothing) Then
                        stmPicture = objContact.GetPicture()
                        ' The buffer is sized from the stream length, and a single Read call fills
                        ' it before the stream is disposed.
                        bytPicture = New Byte(CInt(stmPicture.Length - 1)) {}
                        stmPicture.Read(bytPicture, 0, bytPicture.Length)
                        stmPicture.Dispose()
                        ' Base64 grows the data by a third. For example, 6000 picture bytes become
                        ' an 8000-character string.
                        strPicture = Convert.ToBase64String(bytPicture)
                        ' Chunks are cut by string position. For example, a 9000-character string
                        ' is sent as characters 0 to 3999, then 4000 to 7999, then the last 1000
                        ' from position 8000.
                        intChunkSize = 4000
                        intIndex = 0
                        Me.ShowMessage(LanguageTexts.T086)
                        Do
                            ' The comparison is strict, so a last piece of exactly 4000 characters
                            ' takes the Else branch. For example, an 8000-character string sends
                            ' one full chunk, then the rest from 4000, and ends.
                            If (strPicture.Length > intIndex + intChunkSize) Then
                                Me._WebService.DoExportPhoto(Me._ExportData.Guid, objExportContact.DisplayName, strPicture.Substring(intIndex, intChunkSize))
                            Else
                                Me._WebService.DoExportPhoto(Me._ExportData.Guid, objExportContact.DisplayName, strPicture.Substring(intIndex))
                                Exit Do
                            End If
                            intIndex += intChunkSize
                            ' One dot is appended for each full chunk sent. The final piece is
                            ' followed by "ok" instead.
                            Me.ShowMessage(".", True)
                        Loop
                        Me.ShowMessage("ok", True)
                    End If

                End If
            Next

            ' Reached after all contacts are processed without the trial limit cutting the run
            ' short. The progress bar is visible while EndExport runs and is hidden in both
            ' branches.
            strStep = "Export abschliessen (Full)"
            Me.ShowMessage(" ")
            Me.ShowMessage(LanguageTexts.T097)
            Me.ShowMessage(LanguageTexts.T098)
            Me.ShowMessage(" ")
            Me.ShowProgressBar()
            If (Me._WebService.EndExport(Me._ExportData) = True) Then
                Me.HideProgressBar()
                Me.ShowMessage(LanguageTexts.T045)
            Else
                Me.HideProgressBar()
                Me.ShowMessage(LanguageTexts.T046)
            End If

        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                ' The error report carries the step name ahead of the exception text. The same
                ' text is also shown in the popup.
                Me._WebService.SendException("Error on Step: " & strStep & vbCrLf & vbCrLf & ex.ToString())
            End If
            Me.ShowMessage("Error on Step: " & strStep & vbCrLf & vbCrLf & ex.ToString())
            Me.ShowMessage(" ")
            Me.ShowMessage(LanguageTexts.T046)
        End Try
    End Sub

#Region "Load Contacts"

    ''' <summary>
    ''' Starts an asynchronous search of all device contacts; myContactsLoad_SearchCompleted fills
    ''' lbxContacts with the results. The constructor calls this once.
    ''' </summary>
    Private Sub LoadContacts()
        Try

            Me._Contacts = New Contacts()
            AddHandler Me._Contacts.SearchCompleted, AddressOf myContactsLoad_SearchCompleted
            Me._Contacts.SearchAsync(Nothing, FilterKind.None, Nothing)
        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub myContactsLoad_SearchCompleted(sender As Object, e As ContactsSearchEventArgs)
        Try
            ' With no results the list stays empty, and StartExport later stops at its contacts
            ' check.
            If (e.Results Is Nothing = False) AndAlso (e.Results.Count() > 0) Then
                ''' Alle Kontake holen
                For Each objContact As Contact In e.Results

                    Dim CheckBoxCon As New CheckBox
                    ' Every contact starts checked, so the default export includes all contacts.
                    CheckBoxCon.IsChecked = True
                    CheckBoxCon.Content = objContact.DisplayName
                    ' In trial mode each box gets the handler that reverts unchecking; a full
                    ' license leaves the boxes freely editable.
                    If (Me._IsTrial = True) Then
                        AddHandler CheckBoxCon.Unchecked, New RoutedEventHandler(AddressOf CheckBox_Unchecked)
                    End If
                    Me.lbxContacts.Items.Add(CheckBoxCon)
                Next

            End If
        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reverts an uncheck in trial mode and explains why. Setting IsChecked back to True raises
    ''' Checked, not Unchecked, so this handler does not re-enter itself.
    ''' </summary>
    Private Sub CheckBox_Unchecked(sender As Object, e As RoutedEventArgs)
        Try
            CType(sender, CheckBox).IsChecked = True
            MessageBox.Show(LanguageTexts.T088, LanguageTexts.T087, MessageBoxButton.OK)
        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Restores every option with the same read-or-default pattern: TryGetValue reads the stored
    ''' value, and a missing key gets its default added to storage and used. The keys must match the
    ''' ones written by SaveSettings exactly.
    ''' </summary>
    Private Sub LoadSettings()
        Try

            '' Sprache
            Dim Language As String = Nothing
            ' The default language comes from the current culture: "de" when its two-letter name
            ' is "de", otherwise "en".
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of String)("Language", Language)) Then
                If (Threading.Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName = "de") Then
                    ''' Deutsch
                    IsolatedStorageSettings.ApplicationSettings.Add("Language", "de")
                    Language = "de"
                Else
                    ''' Englisch
                    IsolatedStorageSettings.ApplicationSettings.Add("Language", "en")
                    Language = "en"
                End If
            End If
            ' The resource is refreshed before an option is checked. Checking optGerman or
            ' optEnglish then raises its Checked handler, which refreshes again and rebuilds the
            ' app bar.
            CType(Application.Current.Resources("LanguageHelperResource"), LanguageHelper).RefreshResource(Language)
            ' Any stored value other than "de" selects English.
            Select Case Language
                Case "de"
                    Me.optGerman.IsChecked = True
                Case Else
                    Me.optEnglish.IsChecked = True
            End Select

            '' Export-Typen
            Dim bolExportCSV As Boolean = False
            Dim bolExportXML As Boolean = False
            Dim bolExportVCARD As Boolean = False
            Dim bolExportQRCode As Boolean = False
            Dim strExportEMail As String = Nothing


            ' Export formats default to off, so a first run has to choose a format before
            ' exporting.
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportCSV", bolExportCSV)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportCSV", False)
                bolExportCSV = False
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportXML", bolExportXML)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportXML", False)
                bolExportXML = False
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportVCARD", bolExportVCARD)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportVCARD", False)
                bolExportVCARD = False
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportQRCode", bolExportQRCode)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportQRCode", False)
                bolExportQRCode = False
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of String)("ExportEMail", strExportEMail)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportEMail", "")
                strExportEMail = ""
            End If
            ' These stored states can later be overridden by StartTest, which unchecks and
            ' disables the formats the service does not support.
            Me.optCSV.IsChecked = bolExportCSV
            Me.optXML.IsChecked = bolExportXML
            Me.optVCARD.IsChecked = bolExportVCARD
            Me.optQRCode.IsChecked = bolExportQRCode
            Me.txtEmailAddress.Text = strExportEMail

            '' WebServiceEndpoint
            Dim strCheckedURL As String = Nothing
            Dim strPrivateURL As String = ""
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of String)("CheckedURL", strCheckedURL)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("CheckedURL", "public")
                strCheckedURL = "public"
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of String)("PrivateURL", strPrivateURL)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("PrivateURL", "")
                strPrivateURL = ""
            End If
            ' Any stored value other than "private" selects the public endpoint. Checking an
            ' option raises its Checked handler, which enables or disables txtUrl.
            Select Case strCheckedURL
                Case "private"
                    Me.optPrivateURL.IsChecked = True
                Case Else
                    Me.optPublicURL.IsChecked = True
            End Select
            Me.txtUrl.Text = strPrivateURL


            '' Details
            Dim bolExportAddresses As Boolean = True
            Dim bolExportBirthdays As Boolean = True
            Dim bolExportChildrens As Boolean = True
            Dim bolExportCompanies As Boolean = True
            Dim bolExportCompleteName As Boolean = True
            Dim bolExportEMailAddresses As Boolean = True
            Dim bolExportNotes As Boolean = True
            Dim bolExportPhoneNumbers As Boolean = True
            Dim bolExportPhotos As Boolean = True
            Dim bolExportSignificantOthers As Boolean = True
            Dim bolExportWebsites As Boolean = True
            ' Each of the eleven detail keys follows the same read-or-default step, with True as
            ' the default.
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportAddresses", bolExportAddresses)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportAddresses", True)
                bolExportAddresses = True
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportBirthdays", bolExportBirthdays)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportBirthdays", True)
                bolExportBirthdays = True
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportChildrens", bolExportChildrens)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportChildrens", True)
                bolExportChildrens = True
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportCompanies", bolExportCompanies)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportCompanies", True)
                bolExportCompanies = True
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportCompleteName", bolExportCompleteName)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportCompleteName", True)
                bolExportCompleteName = True
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportEMailAddresses", bolExportEMailAddresses)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportEMailAddresses", True)
                bolExportEMailAddresses = True
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportNotes", bolExportNotes)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportNotes", True)
                bolExportNotes = True
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportPhoneNumbers", bolExportPhoneNumbers)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportPhoneNumbers", True)
                bolExportPhoneNumbers = True
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportPhotos", bolExportPhotos)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportPhotos", True)
                bolExportPhotos = True
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportSignificantOthers", bolExportSignificantOthers)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportSignificantOthers", True)
                bolExportSignificantOthers = True
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ExportWebSites", bolExportWebsites)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ExportWebSites", True)
                bolExportWebsites = True
            End If
            Me.chkAddresses.IsChecked = bolExportAddresses
            Me.chkBirthdays.IsChecked = bolExportBirthdays
            Me.chkChildrens.IsChecked = bolExportChildrens
            Me.chkCompanies.IsChecked = bolExportCompanies
            Me.chkCompleteName.IsChecked = bolExportCompleteName
            Me.chkEMailAddresses.IsChecked = bolExportEMailAddresses
            Me.chkNotes.IsChecked = bolExportNotes
            Me.chkPhoneNumbers.IsChecked = bolExportPhoneNumbers
            Me.chkPhotos.IsChecked = bolExportPhotos
            Me.chkSignificantOthers.IsChecked = bolExportSignificantOthers
            Me.chkWebSites.IsChecked = bolExportWebsites

            '' Outlook
            Dim bolImportOutlook As Boolean = False
            Dim bolClearFolder As Boolean = False
            Dim strOutlookFolderName As String = Nothing
            ' Outlook import, folder clearing and the folder name default to off and empty.
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ImportOutlook", bolImportOutlook)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ImportOutlook", False)
                bolImportOutlook = False
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of Boolean)("ClearFolder", bolClearFolder)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("ClearFolder", False)
                bolClearFolder = False
            End If
            If (Not IsolatedStorageSettings.ApplicationSettings.TryGetValue(Of String)("OutlookFolderName", strOutlookFolderName)) Then
                IsolatedStorageSettings.ApplicationSettings.Add("OutlookFolderName", "")
                strOutlookFolderName = ""
            End If
            Me.chkOutlook.IsChecked = bolImportOutlook
            Me.chkClearFolder.IsChecked = bolClearFolder
            Me.txtOutlookFolderName.Text = strOutlookFolderName


        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes every option back under the same keys that LoadSettings reads. The indexer adds a
    ''' missing key or overwrites an existing one, so no existence check is needed here.
    ''' btnExport_Click calls this before each run.
    ''' </summary>
    Public Sub SaveSettings()
        Try

            ' Stores the language from the option state rather than from LanguageHelper.
            If (Me.optGerman.IsChecked = True) Then
                IsolatedStorageSettings.ApplicationSettings("Language") = "de"
            Else
                IsolatedStorageSettings.ApplicationSettings("Language") = "en"
            End If

            IsolatedStorageSettings.ApplicationSettings("ExportCSV") = Me.optCSV.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ExportXML") = Me.optXML.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ExportVCARD") = Me.optVCARD.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ExportQRCode") = Me.optQRCode.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ExportEMail") = Me.txtEmailAddress.Text

            ' Writes exactly the "public" and "private" values that LoadSettings selects on.
            If (Me.optPublicURL.IsChecked = True) Then
                IsolatedStorageSettings.ApplicationSettings("CheckedURL") = "public"
            Else
                IsolatedStorageSettings.ApplicationSettings("CheckedURL") = "private"
            End If
            IsolatedStorageSettings.ApplicationSettings("PrivateURL") = Me.txtUrl.Text

            IsolatedStorageSettings.ApplicationSettings("ExportAddresses") = Me.chkAddresses.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ExportBirthdays") = Me.chkBirthdays.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ExportChildrens") = Me.chkChildrens.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ExportCompanies") = Me.chkCompanies.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ExportCompleteName") = Me.chkCompleteName.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ExportEMailAddresses") = Me.chkEMailAddresses.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ExportNotes") = Me.chkNotes.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ExportPhoneNumbers") = Me.chkPhoneNumbers.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ExportPhotos") = Me.chkPhotos.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ExportSignificantOthers") = Me.chkSignificantOthers.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ExportWebSites") = Me.chkWebSites.IsChecked

            ' Outlook fields are stored as they are, which after a failed capability test means
            ' unchecked and empty.
            IsolatedStorageSettings.ApplicationSettings("ImportOutlook") = Me.chkOutlook.IsChecked
            IsolatedStorageSettings.ApplicationSettings("ClearFolder") = Me.chkClearFolder.IsChecked
            IsolatedStorageSettings.ApplicationSettings("OutlookFolderName") = Me.txtOutlookFolderName.Text

        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the whole app bar on every call. Handlers are attached to the new buttons, and the
    ''' old bar is dropped together with its buttons. Button texts are read from LanguageTexts now,
    ''' which is why both language handlers call this after a change.
    ''' </summary>
    Public Sub CreateApplicationBar()
        Try
            ApplicationBar = New ApplicationBar

            ' Four buttons are added in a fixed order: info, vote, test, export.
            Dim btnINFO = New ApplicationBarIconButton()
            btnINFO.IconUri = New Uri("/Images/info.png", UriKind.Relative)
            btnINFO.Text = LanguageTexts.T058
            AddHandler btnINFO.Click, AddressOf btnInfo_Click
            ApplicationBar.Buttons.Add(btnINFO)

            Dim btnVOTE = New ApplicationBarIconButton()
            btnVOTE.IconUri = New Uri("/Images/vote.png", UriKind.Relative)
            btnVOTE.Text = LanguageTexts.T006
            AddHandler btnVOTE.Click, AddressOf btnVote_Click
            ApplicationBar.Buttons.Add(btnVOTE)

            Dim btnTEST = New ApplicationBarIconButton()
            btnTEST.IconUri = New Uri("/Images/test.png", UriKind.Relative)
            btnTEST.Text = LanguageTexts.T007
            AddHandler btnTEST.Click, AddressOf btnTest_Click
            ApplicationBar.Buttons.Add(btnTEST)

            Dim btnEXPORT = New ApplicationBarIconButton()
            btnEXPORT.IconUri = New Uri("/Images/export.png", UriKind.Relative)
            btnEXPORT.Text = LanguageTexts.T008
            AddHandler btnEXPORT.Click, AddressOf btnExport_Click
            ApplicationBar.Buttons.Add(btnEXPORT)
        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds Text as a new line in the popup list.
    ''' </summary>
    Private Sub ShowMessage(Text As String)
        '' Meldung
        Me.ShowMessage(Text, False)
    End Sub

    ''' <summary>
    ''' Can be called from the background threads because every list change is posted through
    ''' Dispatcher.BeginInvoke. Posts run in order, so an append lands on the line added by the
    ''' previous call. For example, ShowMessage("Check") followed by ShowMessage(" ok", True) shows
    ''' "Check ok".
    ''' </summary>
    Private Sub ShowMessage(Text As String, Append As Boolean)
        Try
            '' Meldung

            If (Append = True) Then
                Me.lbxTextMessage.Dispatcher.BeginInvoke(Sub()
                                                             ' Replaces the last item with its own text plus
                                                             ' Text, so the list keeps one entry per line.
                                                             Me.lbxTextMessage.Items(Me.lbxTextMessage.Items.Count - 1) = Me.lbxTextMessage.Items(Me.lbxTextMessage.Items.Count - 1).ToString() & Text
                                                         End Sub)
            Else
                Me.lbxTextMessage.Dispatcher.BeginInvoke(Sub()
                                                             Me.lbxTextMessage.Items.Add(Text)
                                                         End Sub)
                ' Queued after the Add, so it scrolls to the item that was just appended.
                Me.lbxTextMessage.Dispatcher.BeginInvoke(Sub()
                                                             Me.lbxTextMessage.ScrollIntoView(Me.lbxTextMessage.Items(Me.lbxTextMessage.Items.Count - 1))
                                                         End Sub)
            End If

            ' Pauses the calling thread for 50 ms after each message. For example, 20 messages add
            ' at least one second to a run.
            Thread.Sleep(50)
        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Posted through the bar's dispatcher, so StartExport's handler can show it from any thread.
    ''' </summary>
    Private Sub ShowProgressBar()
        Try
            Me.pbProgressBar.Dispatcher.BeginInvoke(Sub()
                                                        Me.pbProgressBar.Visibility = Visibility.Visible
                                                    End Sub)
        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Collapsed rather than hidden, so the bar takes no layout space once the export finishes.
    ''' </summary>
    Private Sub HideProgressBar()
        Try
            Me.pbProgressBar.Dispatcher.BeginInvoke(Sub()
                                                        Me.pbProgressBar.Visibility = Visibility.Collapsed
                                                    End Sub)
        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Closes the popup and then re-evaluates the email box. When all four format options are
    ''' disabled, which only StartTest does, the address is cleared and its box and label are
    ''' disabled. Otherwise the box is enabled again.
    ''' </summary>
    Private Sub ClosePopup()
        Try
            Me.popTextMessage.IsOpen = False

            If (Me.optCSV.IsEnabled = False) AndAlso (Me.optXML.IsEnabled = False) AndAlso (Me.optVCARD.IsEnabled = False) AndAlso (Me.optQRCode.IsEnabled = False) Then
                Me.lblEmailAddress.Foreground = New SolidColorBrush(CType(Application.Current.Resources("PhoneDisabledColor"), Color))

                Me.txtEmailAddress.Text = String.Empty
                Me.txtEmailAddress.IsEnabled = False
            Else
                Me.lblEmailAddress.Foreground = CType(Application.Current.Resources("PhoneForegroundBrush"), Brush)
                Me.txtEmailAddress.IsEnabled = True
            End If
        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Only an OK result with a non-blank address replaces the text box. A cancelled chooser leaves
    ''' the current address unchanged.
    ''' </summary>
    Private Sub _EmailAddressChooserTask_Completed(sender As Object, e As EmailResult) Handles _EmailAddressChooserTask.Completed
        Try

            If (e.TaskResult = TaskResult.OK) Then
                If (Not String.IsNullOrWhiteSpace(e.Email)) Then
                    Me.txtEmailAddress.Text = e.Email
                End If
            End If
        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Every item of the given list must be a CheckBox; any other item makes the cast throw, and
    ''' the exception is reported. On lbxContacts in trial mode, setting False would raise
    ''' CheckBox_Unchecked for each box, which is why btnNonContacts_Click blocks that case.
    ''' </summary>
    Private Sub SetItemCheckstate(ByVal ListBox As ListBox, ByVal CheckState As Boolean)
        Try

            For Each chbbxDET As CheckBox In ListBox.Items
                chbbxDET.IsChecked = CheckState
            Next

        Catch ex As Exception
            If (Not Me._WebService Is Nothing) Then
                Me._WebService.SendException(ex.ToString)
            End If
        End Try
    End Sub
#End Region

End Class
