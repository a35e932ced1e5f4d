' Declares the client-side WCF contract for a contact export service, in which every operation
' exists only as an asynchronous Begin/End pair. A caller starts an operation by calling its Begin
' method with the arguments, a callback and a state object, and gets back an IAsyncResult. It then
' passes that same IAsyncResult to the matching End method to get the reply. Contacts and photos
' are each sent with a Guid, ExportData goes through its own operation, and the parameterless
' operations each return a Boolean.
Option Strict On
Option Explicit On


Namespace ExportContacts_ServiceReference
    
    ''' <summary>
    ''' ConfigurationName must match the contract named on an endpoint in the client configuration,
    ''' or a proxy built from that configuration cannot find its endpoint.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(Namespace:="http://www.contactexport.example", ConfigurationName:="ExportContacts_ServiceReference.ExportContacts")>  _
    Public Interface ExportContacts
        
        ''' <summary>
        ''' Because AsyncPattern is set, WCF pairs this method with the End method that has the same
        ''' suffix and treats the two as one operation. Only Guid and Contact go into the request
        ''' message; callback and asyncState are never sent.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://www.contactexport.example/ExportContacts/ExportContacts", ReplyAction:="http://www.contactexport.example/ExportContacts/ExportContactsResponse")>  _
        Function BeginExportContacts(ByVal Guid As System.Guid, ByVal Contact As Contact, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' This method has no attribute because WCF finds it by name. It must receive the
        ''' IAsyncResult that BeginExportContacts returned, and it is where the service's Boolean
        ''' reply, or any fault, reaches the caller.
        ''' </summary>
        Function EndExportContacts(ByVal result As System.IAsyncResult) As Boolean
        
        ''' <summary>
        ''' The Action shows that this operation is itself named EndExportContacts, so the async
        ''' form doubles the prefix into BeginEndExportContacts and EndEndExportContacts. Renaming
        ''' either method breaks the name-based pairing.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://www.contactexport.example/ExportContacts/EndExportContacts", ReplyAction:="http://www.contactexport.example/ExportContacts/EndExportContactsResponse")>  _
        Function BeginEndExportContacts(ByVal ExportData As ExportData, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndEndExportContacts(ByVal result As System.IAsyncResult) As Boolean
        
        ''' <summary>
        ''' The picture is sent as a Base64 string, not as bytes, so the caller must encode the
        ''' image before this call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://www.contactexport.example/ExportContacts/ExportPhotos", ReplyAction:="http://www.contactexport.example/ExportContacts/ExportPhotosResponse")>  _
        Function BeginExportPhotos(ByVal Guid As System.Guid, ByVal ContactDisplayName As String, ByVal PictureBase64String As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndExportPhotos(ByVal result As System.IAsyncResult) As Boolean
        
        ''' <summary>
        ''' This and the other Can operations send no arguments besides callback and state, and each
        ''' returns a Boolean through its End method.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://www.contactexport.example/ExportContacts/CanImportToOutlook", ReplyAction:="http://www.contactexport.example/ExportContacts/CanImportToOutlookResponse")>  _
        Function BeginCanImportToOutlook(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndCanImportToOutlook(ByVal result As System.IAsyncResult) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://www.contactexport.example/ExportContacts/CanExportToCSV", ReplyAction:="http://www.contactexport.example/ExportContacts/CanExportToCSVResponse")>  _
        Function BeginCanExportToCSV(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndCanExportToCSV(ByVal result As System.IAsyncResult) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://www.contactexport.example/ExportContacts/CanExportToXML", ReplyAction:="http://www.contactexport.example/ExportContacts/CanExportToXMLResponse")>  _
        Function BeginCanExportToXML(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndCanExportToXML(ByVal result As System.IAsyncResult) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://www.contactexport.example/ExportContacts/CanExportToVCard", ReplyAction:="http://www.contactexport.example/ExportContacts/CanExportToVCardResponse")>  _
        Function BeginCanExportToVCard(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndCanExportToVCard(ByVal result As System.IAsyncResult) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://www.contactexport.example/ExportContacts/CanExportToQRCode", ReplyAction:="http://www.contactexport.example/ExportContacts/CanExportToQRCodeResponse")>  _
        Function BeginCanExportToQRCode(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndCanExportToQRCode(ByVal result As System.IAsyncResult) As Boolean
        
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://www.contactexport.example/ExportContacts/CanConnectToWebService", ReplyAction:="http://www.contactexport.example/ExportContacts/CanConnectToWebServiceResponse")>  _
        Function BeginCanConnectToWebService(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        Function EndCanConnectToWebService(ByVal result As System.IAsyncResult) As Boolean
        
        ''' <summary>
        ''' Unlike every other operation here, this one returns no value through its End method.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(AsyncPattern:=true, Action:="http://www.contactexport.example/ExportContacts/SendException", ReplyAction:="http://www.contactexport.example/ExportContacts/SendExceptionResponse")>  _
        Function BeginSendException(ByVal ExceptionText As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
        
        ''' <summary>
        ''' This must still be called with the IAsyncResult, because that completes the call and is
        ''' where a fault from the service surfaces.
        ''' </summary>
        Sub EndSendException(ByVal result As System.IAsyncResult)
        
    End Interface
    
End Namespace
