' Wraps a generated service client so callers get plain Boolean answers. Each query method resets
' its result field and the shared _IsCompleted flag, starts the client's Async call, spins until
' the matching Completed handler stores the result and raises the flag, and then returns that
' field. IsAvailable checks reachability separately: it runs the nested ConnectionTest on a
' background thread, which opens a raw TCP connection to the URL's host and port and records the
' socket outcome. Any exception, or a client that could not be built, becomes False. Because every
' wait uses the one _IsCompleted flag, one call has to finish before the next starts.
Imports System.Net.Sockets
Imports System.Net

Public Class WebService

    ''' <summary>
    ''' Completion flag shared by every service call below. A method clears it before starting its
    ''' call and loops until the matching handler sets it.
    ''' </summary>
    Dim _IsCompleted As Boolean = False

    ''' <summary>
    ''' Makes a single TCP connect attempt and keeps its SocketError. Set Host and Port first, then
    ''' run StartConnectionTest, usually on its own thread, and read ConnectionState afterwards.
    ''' </summary>
    Private Class ConnectionTest

        Dim _IsCompleted As Boolean = False

        Dim _Host As String
        Dim _Port As Integer
        ''' <summary>
        ''' Starts as SocketError.SocketError rather than Success, so a test that throws or hasn't
        ''' finished reads as a failure.
        ''' </summary>
        Dim _SocketError As Net.Sockets.SocketError = Net.Sockets.SocketError.SocketError
        Dim WithEvents _SocketEventArgs As Net.Sockets.SocketAsyncEventArgs = Nothing

        Dim _Socket As Net.Sockets.Socket = Nothing

        Public Sub StartConnectionTest()
            Try

                ' The socket is IPv4-only. DnsEndPoint lets ConnectAsync resolve the host name
                ' itself.
                _Socket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                _SocketEventArgs = New SocketAsyncEventArgs()
                _SocketEventArgs.RemoteEndPoint = New DnsEndPoint(_Host, _Port)
                _SocketEventArgs.UserToken = _Socket
                ' ConnectAsync returns False when the connect finished at once; Completed is not
                ' raised then, so its handler is run here.
                If Not _Socket.ConnectAsync(_SocketEventArgs) Then _SocketEventArgs_Completed(_Socket, _SocketEventArgs)

                ' Spins until _SocketEventArgs_Completed sets the flag. The socket is closed and
                ' the args disposed only after the outcome is recorded. An exception anywhere in
                ' the Try is swallowed, and _SocketError keeps its last value.
                Do Until _IsCompleted
                Loop
                _Socket.Close()
                _SocketEventArgs.Dispose()

            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Runs either from the Completed event or directly from StartConnectionTest. The error is
        ''' stored before the flag is raised, so the waiting loop ends only once _SocketError holds
        ''' the real outcome.
        ''' </summary>
        Private Sub _SocketEventArgs_Completed(sender As Object, e As System.Net.Sockets.SocketAsyncEventArgs) Handles _SocketEventArgs.Completed

            _SocketError = e.SocketError
            _IsCompleted = True

        End Sub

        Public Property Host() As String
            Get
                Return _Host
            End Get
            Set(ByVal value As String)
                _Host = value
            End Set
        End Property

        Public Property Port() As Integer
            Get
                Return _Port
            End Get
            Set(ByVal value As Integer)
                _Port = value
            End Set
        End Property

        ''' <summary>
        ''' Read by the outer class after Join. Success means the TCP handshake completed; any other
        ''' value is a failure or a test still in progress.
        ''' </summary>
        Public ReadOnly Property ConnectionState() As Net.Sockets.SocketError
            Get
                Return _SocketError
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Replaced with a fresh instance on every IsAvailable call, so the outer ConnectionState
    ''' reflects only the latest test.
    ''' </summary>
    Dim _ConnectionTest As ConnectionTest = Nothing
    Dim _WebServiceURL As String = Nothing


    ''' <summary>
    ''' Reads the latest ConnectionTest. Before the first IsAvailable call, _ConnectionTest is
    ''' Nothing and this access throws.
    ''' </summary>
    Public ReadOnly Property ConnectionState() As Net.Sockets.SocketError
        Get
            Return _ConnectionTest.ConnectionState
        End Get
    End Property


    Public ReadOnly Property WebServiceURL() As String
        Get
            Return _WebServiceURL
        End Get
    End Property

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind each Async call's Completed event to its
    ''' handler.
    ''' </summary>
    Dim WithEvents _WebService As ExportContacts_ServiceReference.ExportContactsClient = Nothing

    ''' <summary>
    ''' The client is built in code with a BasicHttpBinding, so the endpoint comes only from URL; an
    ''' https URL gets transport security. If EndpointAddress rejects URL, _WebService stays Nothing
    ''' and every method returns False or does nothing.
    ''' </summary>
    Public Sub New(ByVal URL As String)

        Try

            _WebServiceURL = URL
            _WebService = New ExportContacts_ServiceReference.ExportContactsClient(New System.ServiceModel.BasicHttpBinding(If(URL.StartsWith("https:", StringComparison.OrdinalIgnoreCase), System.ServiceModel.BasicHttpSecurityMode.Transport, System.ServiceModel.BasicHttpSecurityMode.None)), New System.ServiceModel.EndpointAddress(_WebServiceURL))
        Catch ex As Exception
            _WebService = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Milliseconds IsAvailable waits on the test thread.
    ''' </summary>
    Const _ConnectionTimeout As Integer = 1000

    ''' <summary>
    ''' Runs a ConnectionTest against the host and port of WebServiceURL and waits for it at most
    ''' _ConnectionTimeout ms. True when the connection succeeded; False when it failed, took
    ''' longer, or the URL can't be read.
    ''' </summary>
    Public Function IsAvailable() As Boolean

        Try
            Dim uriWebService As New Uri(_WebServiceURL)
            _ConnectionTest = New ConnectionTest()
            _ConnectionTest.Host = uriWebService.Host
            _ConnectionTest.Port = uriWebService.Port

            Dim tdConnectionTest As New Threading.Thread(AddressOf _ConnectionTest.StartConnectionTest)
            ' As a background thread, it won't keep the process alive if the connect outlives the
            ' wait.
            tdConnectionTest.IsBackground = True
            tdConnectionTest.Start()
            ' Join returns after at most 1000 ms, whether or not the thread has ended.
            tdConnectionTest.Join(_ConnectionTimeout)
            ' If the wait ran out before the handler ran, ConnectionState still holds
            ' SocketError.SocketError, so the result is False.
            Return _ConnectionTest.ConnectionState = SocketError.Success
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Written only by the CanConnectToWebServiceCompleted handler and read once the flag is
    ''' raised.
    ''' </summary>
    Dim _CanConnectToWebService As Boolean = False
    Public Function CanConnectToWebService() As Boolean

        Try

            If _WebService Is Nothing Then
                Return False
            End If

            ' Cleared first so a True left by an earlier call can't be returned.
            _CanConnectToWebService = False
            ' The flag is reset before the Async call is started. Resetting it afterwards could
            ' erase a completion that had already arrived and leave the loop waiting.
            _IsCompleted = False
            _WebService.CanConnectToWebServiceAsync()

            ' Ends only when the Completed handler sets _IsCompleted. No timeout applies here.
            Do Until _IsCompleted
            Loop
            Return _CanConnectToWebService
        Catch ex As Exception
            Return False
        End Try
    End Function


    Private Sub _WebService_CanConnectToWebServiceCompleted(sender As Object, e As ExportContacts_WPApp.ExportContacts_ServiceReference.CanConnectToWebServiceCompletedEventArgs) Handles _WebService.CanConnectToWebServiceCompleted
        ' With AndAlso, e.Result is read only when no error was reported. A failed call therefore
        ' stores False.
        _CanConnectToWebService = e.Error Is Nothing AndAlso e.Result
        _IsCompleted = True
    End Sub

    Dim _CanImportToOutlook As Boolean = False
    ''' <summary>
    ''' Same reset, start, wait and read sequence as CanConnectToWebService, with
    ''' _CanImportToOutlook as the result.
    ''' </summary>
    Public Function CanImportToOutlook() As Boolean

        Try
            If _WebService Is Nothing Then
                Return False
            End If

            _CanImportToOutlook = False
            _IsCompleted = False
            _WebService.CanImportToOutlookAsync()

            Do Until _IsCompleted
            Loop
            Return _CanImportToOutlook
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub _WebService_CanImportToOutlookCompleted(sender As Object, e As ExportContacts_WPApp.ExportContacts_ServiceReference.CanImportToOutlookCompletedEventArgs) Handles _WebService.CanImportToOutlookCompleted
        _CanImportToOutlook = e.Error Is Nothing AndAlso e.Result
        _IsCompleted = True
    End Sub

    Dim _CanExportCSV As Boolean = False
    ''' <summary>
    ''' Same sequence, using CanExportToCSVAsync and _CanExportCSV.
    ''' </summary>
    Public Function CanExportCSV() As Boolean

        Try
            If _WebService Is Nothing Then
                Return False
            End If

            _CanExportCSV = False
            _IsCompleted = False
            _WebService.CanExportToCSVAsync()

            Do Until _IsCompleted
            Loop
            Return _CanExportCSV
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub _WebService_CanExportToCSVCompleted(sender As Object, e As ExportContacts_WPApp.ExportContacts_ServiceReference.CanExportToCSVCompletedEventArgs) Handles _WebService.CanExportToCSVCompleted
        _CanExportCSV = e.Error Is Nothing AndAlso e.Result
        _IsCompleted = True
    End Sub

    Dim _CanExportXML As Boolean = False
    ''' <summary>
    ''' Same sequence, using CanExportToXMLAsync and _CanExportXML.
    ''' </summary>
    Public Function CanExportXML() As Boolean
        Try
            If _WebService Is Nothing Then
                Return False
            End If

            _CanExportXML = False
            _IsCompleted = False
            _WebService.CanExportToXMLAsync()
            Do Until _IsCompleted
            Loop
            Return _CanExportXML
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub _WebService_CanExportToXMLCompleted(sender As Object, e As ExportContacts_WPApp.ExportContacts_ServiceReference.CanExportToXMLCompletedEventArgs) Handles _WebService.CanExportToXMLCompleted
        _CanExportXML = e.Error Is Nothing AndAlso e.Result
        _IsCompleted = True
    End Sub

    Dim _CanExportVCard As Boolean = False
    ''' <summary>
    ''' Same sequence, using CanExportToVCardAsync and _CanExportVCard.
    ''' </summary>
    Public Function CanExportVCard() As Boolean

        Try
            If _WebService Is Nothing Then
                Return False
            End If

            _CanExportVCard = False
            _IsCompleted = False
            _WebService.CanExportToVCardAsync()
            Do Until _IsCompleted
            Loop
            Return _CanExportVCard
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub _WebService_CanExportToVCardCompleted(sender As Object, e As ExportContacts_WPApp.ExportContacts_ServiceReference.CanExportToVCardCompletedEventArgs) Handles _WebService.CanExportToVCardCompleted
        _CanExportVCard = e.Error Is Nothing AndAlso e.Result
        _IsCompleted = True
    End Sub

    Dim _CanExportQRCode As Boolean = False
    ''' <summary>
    ''' Same sequence, using CanExportToQRCodeAsync and _CanExportQRCode.
    ''' </summary>
    Public Function CanExportQRCode() As Boolean

        Try
            If _WebService Is Nothing Then
                Return False
            End If

            _CanExportQRCode = False
            _IsCompleted = False
            _WebService.CanExportToQRCodeAsync()
            Do Until _IsCompleted
            Loop
            Return _CanExportQRCode
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub _WebService_CanExportToQRCodeCompleted(sender As Object, e As ExportContacts_WPApp.ExportContacts_ServiceReference.CanExportToQRCodeCompletedEventArgs) Handles _WebService.CanExportToQRCodeCompleted
        _CanExportQRCode = e.Error Is Nothing AndAlso e.Result
        _IsCompleted = True
    End Sub

    ''' <summary>
    ''' Shared result for DoExport, EndExport and DoExportPhoto. Each resets it before its call, so
    ''' it holds the outcome of whichever of them ran last.
    ''' </summary>
    Dim _ExportSuccessful As Boolean = False
    ''' <summary>
    ''' Sends one contact under the given Guid. Returns True only when the service reports no error
    ''' and a True result.
    ''' </summary>
    Public Function DoExport(ByVal Guid As System.Guid, ByVal Contact As ExportContacts_WPApp.ExportContacts_ServiceReference.Contact) As Boolean

        Try
            If _WebService Is Nothing Then
                Return False
            End If


            _ExportSuccessful = False
            _IsCompleted = False
            _WebService.ExportContactsAsync(Guid, Contact)

            Do Until _IsCompleted
            Loop
            Return _ExportSuccessful
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub _WebService_ExportContactsCompleted(sender As Object, e As ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContactsCompletedEventArgs) Handles _WebService.ExportContactsCompleted
        ' On an error, e.Result is skipped and the export counts as failed.
        _ExportSuccessful = e.Error Is Nothing AndAlso e.Result
        _IsCompleted = True
    End Sub


    ''' <summary>
    ''' Sends the ExportData through EndExportContactsAsync and waits like the other calls. Its
    ''' outcome goes into the same _ExportSuccessful field.
    ''' </summary>
    Public Function EndExport(ByVal ExportData As ExportContacts_WPApp.ExportContacts_ServiceReference.ExportData) As Boolean

        Try
            If _WebService Is Nothing Then
                Return False
            End If


            _ExportSuccessful = False
            _IsCompleted = False
            _WebService.EndExportContactsAsync(ExportData)

            Do Until _IsCompleted
            Loop
            Return _ExportSuccessful
        Catch ex As Exception
            Return False
        End Try
    End Function


    Private Sub _WebService_EndExportContactsCompleted(sender As Object, e As ExportContacts_WPApp.ExportContacts_ServiceReference.EndExportContactsCompletedEventArgs) Handles _WebService.EndExportContactsCompleted
        _ExportSuccessful = e.Error Is Nothing AndAlso e.Result
        _IsCompleted = True
    End Sub

    ''' <summary>
    ''' Sends a contact's display name and its picture as a Base64 string under the given Guid. The
    ''' result is reported through _ExportSuccessful.
    ''' </summary>
    Public Function DoExportPhoto(ByVal Guid As System.Guid, ByVal ContactDisplayName As String, ByVal PictureBase64String As String) As Boolean

        Try
            If _WebService Is Nothing Then
                Return False
            End If

            _ExportSuccessful = False
            _IsCompleted = False
            _WebService.ExportPhotosAsync(Guid, ContactDisplayName, PictureBase64String)

            Do Until _IsCompleted
            Loop
            Return _ExportSuccessful
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub _WebService_ExportPhotosCompleted(sender As Object, e As ExportContacts_ServiceReference.ExportPhotosCompletedEventArgs) Handles _WebService.ExportPhotosCompleted
        _ExportSuccessful = e.Error Is Nothing AndAlso e.Result
        _IsCompleted = True
    End Sub

    ''' <summary>
    ''' Fire-and-forget. Unlike the other calls, it neither resets nor waits on _IsCompleted, and it
    ''' returns nothing.
    ''' </summary>
    Public Sub SendException(ByVal ExceptionText As String)
        Try
            If _WebService Is Nothing Then
                Exit Sub
            End If

            ' Returns as soon as the call is started. Any failure while starting it is swallowed
            ' by the empty Catch.
            _WebService.SendExceptionAsync(ExceptionText)
        Catch ex As Exception
        End Try
    End Sub

End Class
