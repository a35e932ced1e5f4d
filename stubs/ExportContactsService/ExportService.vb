' Stand-in for the export web service: answers the app's SOAP 1.1 calls (as BasicHttpBinding sends
' them) on a loopback URL, keeps the contacts of each export and, when the export ends, mails the
' chosen format into a pickup folder or writes the contacts into an Outlook folder stand-in.

Public Class ExportService
    Implements IDisposable

    Private Const ContractNamespace As String = "http://www.contactexport.example"

    Private ReadOnly _Listener As New HttpListener()
    Private ReadOnly _OutFolder As String
    Private ReadOnly _Formats As String()
    Private ReadOnly _OutlookFolder As String
    Private ReadOnly _Exports As New Dictionary(Of Guid, List(Of Contact))

    ''' <summary>
    ''' Url is the prefix to listen on; Formats names those offered (csv, xml, vcard, qrcode);
    ''' OutlookFolder, when given, holds the Outlook folders and offers the import.
    ''' </summary>
    Public Sub New(Url As String, OutFolder As String, Formats As String(), OutlookFolder As String)
        _Listener.Prefixes.Add(If(Url.EndsWith("/"), Url, Url & "/"))
        _OutFolder = OutFolder
        _Formats = Formats
        _OutlookFolder = OutlookFolder
        Directory.CreateDirectory(Path.Combine(OutFolder, "mail"))
    End Sub

    Public Sub Start()
        _Listener.Start()
        Console.WriteLine("Listening on " & String.Join(", ", _Listener.Prefixes))
        Dim tdListener As New Threading.Thread(AddressOf Listen)
        tdListener.IsBackground = True
        tdListener.Start()
    End Sub

    Private Sub Listen()
        Do While _Listener.IsListening
            Dim objContext As HttpListenerContext
            Try
                objContext = _Listener.GetContext()
            Catch ex As Exception
                Exit Do
            End Try
            Try
                Serve(objContext)
            Catch ex As Exception
                Console.WriteLine("Failed: " & ex.Message)
                ' A failed call gets status 500 with an empty body here, unlike a WCF service over
                ' BasicHttpBinding, which sends a SOAP Fault envelope along with the 500.
                objContext.Response.StatusCode = 500
                objContext.Response.Close()
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' The SOAPAction header names the operation; its parameters are the children of the body's
    ''' element. The reply is OpResponse with OpResult, as the client's contract expects.
    ''' </summary>
    Private Sub Serve(objContext As HttpListenerContext)
        Dim strOperation = objContext.Request.Headers("SOAPAction").Trim(""""c).Split("/"c).Last()
        Dim xmlRequest = XDocument.Load(objContext.Request.InputStream)
        Dim xmlParameters = xmlRequest.Root.Elements().First(Function(e) e.Name.LocalName = "Body").Elements().First()
        Console.WriteLine("Serving " & strOperation)

        Dim bolResult As Boolean? = Nothing
        Select Case strOperation
            Case "CanConnectToWebService"
                bolResult = True
            Case "CanExportToCSV", "CanExportToXML", "CanExportToVCard", "CanExportToQRCode"
                bolResult = _Formats.Contains(strOperation.Substring("CanExportTo".Length), StringComparer.OrdinalIgnoreCase)
            Case "CanImportToOutlook"
                bolResult = _OutlookFolder IsNot Nothing
            Case "ExportContacts"
                bolResult = ExportContact(Guid.Parse(Parameter(xmlParameters, "Guid").Value), Read(Of Contact)(Parameter(xmlParameters, "Contact")))
            Case "ExportPhotos"
                bolResult = ExportPhoto(Guid.Parse(Parameter(xmlParameters, "Guid").Value), Parameter(xmlParameters, "ContactDisplayName").Value, Parameter(xmlParameters, "PictureBase64String").Value)
            Case "EndExportContacts"
                Try
                    bolResult = EndExport(Read(Of ExportData)(Parameter(xmlParameters, "ExportData")))
                Catch ex As Exception
                    Console.WriteLine("Export failed: " & ex.Message)
                    bolResult = False
                End Try
            Case "SendException"
                File.AppendAllText(Path.Combine(_OutFolder, "exceptions.log"), Parameter(xmlParameters, "ExceptionText").Value & Environment.NewLine)
            Case Else
                Throw New InvalidOperationException("Unknown operation " & strOperation)
        End Select

        Dim xmlResponse As New XElement(XName.Get(strOperation & "Response", ContractNamespace))
        If bolResult.HasValue Then xmlResponse.Add(New XElement(XName.Get(strOperation & "Result", ContractNamespace), bolResult.Value))
        Dim xnsSoap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
        Dim bytResponse = Encoding.UTF8.GetBytes(New XElement(xnsSoap + "Envelope", New XElement(xnsSoap + "Body", xmlResponse)).ToString(SaveOptions.DisableFormatting))
        objContext.Response.ContentType = "text/xml; charset=utf-8"
        objContext.Response.OutputStream.Write(bytResponse, 0, bytResponse.Length)
        objContext.Response.Close()
    End Sub

    Private Shared Function Parameter(xmlParameters As XElement, strName As String) As XElement
        Return xmlParameters.Element(XName.Get(strName, ContractNamespace))
    End Function

    Private Shared Function Read(Of T)(xmlParameter As XElement) As T
        Return CType(New DataContractSerializer(GetType(T), xmlParameter.Name.LocalName, ContractNamespace).ReadObject(xmlParameter.CreateReader()), T)
    End Function

    Private Function ExportContact(guidExport As Guid, objContact As Contact) As Boolean
        SyncLock _Exports
            If Not _Exports.ContainsKey(guidExport) Then _Exports(guidExport) = New List(Of Contact)
            _Exports(guidExport).Add(objContact)
        End SyncLock
        Return True
    End Function

    ''' <summary>
    ''' Appends one chunk of Base64 text to the photo of that export's contact.
    ''' </summary>
    Private Function ExportPhoto(guidExport As Guid, strDisplayName As String, strChunk As String) As Boolean
        Dim objContact As Contact = Nothing
        SyncLock _Exports
            If _Exports.ContainsKey(guidExport) Then objContact = _Exports(guidExport).LastOrDefault(Function(c) c.DisplayName = strDisplayName)
        End SyncLock
        If objContact Is Nothing Then Return False
        objContact.Photo &= strChunk
        Return True
    End Function

    ''' <summary>
    ''' Writes the export's contacts in the chosen formats, mails them to SendToEMailAddress and
    ''' imports them into the Outlook folder when asked. The export's contacts are dropped.
    ''' </summary>
    Private Function EndExport(objExportData As ExportData) As Boolean
        Dim lstContacts As List(Of Contact) = Nothing
        SyncLock _Exports
            If Not _Exports.Remove(objExportData.Guid, lstContacts) Then Return False
        End SyncLock

        Dim lstFiles As New List(Of KeyValuePair(Of String, Byte()))
        If objExportData.ExportToCSV Then lstFiles.Add(New KeyValuePair(Of String, Byte())("contacts.csv", Encoding.UTF8.GetBytes(ContactFormats.Csv(lstContacts))))
        If objExportData.ExportToXML Then lstFiles.Add(New KeyValuePair(Of String, Byte())("contacts.xml", ContactFormats.Xml(lstContacts)))
        If objExportData.ExportToVCard Then lstFiles.Add(New KeyValuePair(Of String, Byte())("contacts.vcf", Encoding.UTF8.GetBytes(String.Concat(lstContacts.Select(Function(c) ContactFormats.VCard(c, True))))))
        If objExportData.ExportToQRCode Then
            For intIndex = 0 To lstContacts.Count - 1
                lstFiles.Add(New KeyValuePair(Of String, Byte())("contact" & (intIndex + 1) & ".png", ContactFormats.QRCode(lstContacts(intIndex))))
            Next
        End If

        If Not String.IsNullOrWhiteSpace(objExportData.SendToEMailAddress) AndAlso lstFiles.Count > 0 Then
            Using objMail As New MailMessage("export-service@localhost", objExportData.SendToEMailAddress, "Exported contacts", lstContacts.Count & " contacts are attached.")
                For Each kvpFile In lstFiles
                    objMail.Attachments.Add(New Attachment(New MemoryStream(kvpFile.Value), kvpFile.Key))
                Next
                Using objSmtp As New SmtpClient("localhost")
                    objSmtp.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory
                    objSmtp.PickupDirectoryLocation = Path.GetFullPath(Path.Combine(_OutFolder, "mail"))
                    objSmtp.Send(objMail)
                End Using
            End Using
            Console.WriteLine("Mailed " & String.Join(", ", lstFiles.Select(Function(f) f.Key)) & " to " & objExportData.SendToEMailAddress)
        End If

        If objExportData.ImportToOutlook Then
            If _OutlookFolder Is Nothing OrElse String.IsNullOrWhiteSpace(objExportData.OutlookFolderName) Then Return False
            Dim strFolder = Path.Combine(_OutlookFolder, String.Concat(objExportData.OutlookFolderName.Split(Path.GetInvalidFileNameChars())))
            If objExportData.ClearOutlookFolder AndAlso Directory.Exists(strFolder) Then Directory.Delete(strFolder, True)
            Directory.CreateDirectory(strFolder)
            For Each objContact In lstContacts
                File.WriteAllText(Path.Combine(strFolder, Guid.NewGuid().ToString() & ".vcf"), ContactFormats.VCard(objContact, True))
            Next
            Console.WriteLine("Imported " & lstContacts.Count & " contacts into " & strFolder)
        End If
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        _Listener.Close()
    End Sub

End Class
