Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.ServiceModel
Imports System.Threading


Namespace ExportContacts_ServiceReference
    
    ''' <summary>
    ''' Client for the ExportContacts service contract, built on WCF's ClientBase. Each service
    ''' operation is offered in two forms: a hidden Begin/End pair that forwards to the channel, and
    ''' an XxxAsync method with a matching XxxCompleted event that wraps that pair through
    ''' InvokeAsync. A call travels XxxAsync, OnBeginXxx, BeginXxx, the nested channel's
    ''' BeginInvoke, then back through OnEndXxx and OnXxxCompleted to the event handler.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ExportContactsClient
        Inherits System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts)
        Implements ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts
        
        ''' <summary>
        ''' Each operation, plus open and close, gets one begin, one end and one completed delegate.
        ''' The XxxAsync methods fill these fields on first use.
        ''' </summary>
        Private onBeginExportContactsDelegate As BeginOperationDelegate
        
        ''' <summary>
        ''' End delegate for ExportContacts. It is stored with the begin and completed fields around
        ''' it, and ExportContactsAsync hands all three to InvokeAsync together.
        ''' </summary>
        Private onEndExportContactsDelegate As EndOperationDelegate
        
        ''' <summary>
        ''' A SendOrPostCallback, because InvokeAsync posts the completion through the captured
        ''' synchronization context instead of calling it directly on the I/O thread.
        ''' </summary>
        Private onExportContactsCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' These three fields serve the service operation that is itself named EndExportContacts,
        ''' which is why End appears twice in the names.
        ''' </summary>
        Private onBeginEndExportContactsDelegate As BeginOperationDelegate
        
        Private onEndEndExportContactsDelegate As EndOperationDelegate
        
        Private onEndExportContactsCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The photo operation keeps its own set of three, so ExportPhotosAsync never shares
        ''' delegates with ExportContactsAsync.
        ''' </summary>
        Private onBeginExportPhotosDelegate As BeginOperationDelegate
        
        Private onEndExportPhotosDelegate As EndOperationDelegate
        
        Private onExportPhotosCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' The availability checks from here down to CanConnectToWebService each take no inputs and
        ''' return a Boolean. Each still keeps its own three delegates.
        ''' </summary>
        Private onBeginCanImportToOutlookDelegate As BeginOperationDelegate
        
        Private onEndCanImportToOutlookDelegate As EndOperationDelegate
        
        Private onCanImportToOutlookCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCanExportToCSVDelegate As BeginOperationDelegate
        
        Private onEndCanExportToCSVDelegate As EndOperationDelegate
        
        Private onCanExportToCSVCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCanExportToXMLDelegate As BeginOperationDelegate
        
        Private onEndCanExportToXMLDelegate As EndOperationDelegate
        
        Private onCanExportToXMLCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCanExportToVCardDelegate As BeginOperationDelegate
        
        Private onEndCanExportToVCardDelegate As EndOperationDelegate
        
        Private onCanExportToVCardCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCanExportToQRCodeDelegate As BeginOperationDelegate
        
        Private onEndCanExportToQRCodeDelegate As EndOperationDelegate
        
        Private onCanExportToQRCodeCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCanConnectToWebServiceDelegate As BeginOperationDelegate
        
        Private onEndCanConnectToWebServiceDelegate As EndOperationDelegate
        
        Private onCanConnectToWebServiceCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' SendException has no reply, so its end delegate returns Nothing and its completed
        ''' delegate raises plain AsyncCompletedEventArgs.
        ''' </summary>
        Private onBeginSendExceptionDelegate As BeginOperationDelegate
        
        Private onEndSendExceptionDelegate As EndOperationDelegate
        
        Private onSendExceptionCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Open and close follow the same three-delegate pattern, but they call the base
        ''' ICommunicationObject methods instead of contract operations.
        ''' </summary>
        Private onBeginOpenDelegate As BeginOperationDelegate
        
        Private onEndOpenDelegate As EndOperationDelegate
        
        Private onOpenCompletedDelegate As System.Threading.SendOrPostCallback
        
        Private onBeginCloseDelegate As BeginOperationDelegate
        
        Private onEndCloseDelegate As EndOperationDelegate
        
        Private onCloseCompletedDelegate As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Reads the endpoint for this contract from the application's client configuration.
        ''' </summary>
        Public Sub New()
            ' With no arguments, ClientBase looks for exactly one client endpoint for this
            ' contract in configuration. Construction fails if there is none, or if there is more
            ' than one without a name to choose between them.
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Builds the client from binding and address alone, without the client configuration.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            ' The channel factory is built from these two values only. The binding passed here
            ' therefore decides whether the CookieContainer property below can be set.
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Reads and writes the HTTP cookie container used by this client's channel. Both accessors
        ''' look up the manager through InnerChannel.GetProperty each time rather than caching it.
        ''' </summary>
        Public Property CookieContainer() As System.Net.CookieContainer
            Get
                ' The manager exists only when the binding includes an
                ' HttpCookieContainerBindingElement.
                Dim cookieContainerManager As System.ServiceModel.Channels.IHttpCookieContainerManager = Me.InnerChannel.GetProperty(Of System.ServiceModel.Channels.IHttpCookieContainerManager)
                ' Is binds tighter than Not, so this reads Not (cookieContainerManager Is
                ' Nothing).
                If (Not (cookieContainerManager) Is Nothing) Then
                    Return cookieContainerManager.CookieContainer
                Else
                    ' Without that element the getter returns Nothing, while the setter throws.
                    Return Nothing
                End If
            End Get
            Set
                ' The setter repeats the same lookup as the getter. A missing manager is the one
                ' case where getter and setter behave differently.
                Dim cookieContainerManager As System.ServiceModel.Channels.IHttpCookieContainerManager = Me.InnerChannel.GetProperty(Of System.ServiceModel.Channels.IHttpCookieContainerManager)
                If (Not (cookieContainerManager) Is Nothing) Then
                    cookieContainerManager.CookieContainer = value
                Else
                    ' Throwing here means a container assigned on a binding without cookie support
                    ' is reported at once, instead of being dropped with no sign.
                    Throw New System.InvalidOperationException("Unable to set the CookieContainer. Please make sure the binding contains an "& _ 
                            "HttpCookieContainerBindingElement.")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised once per ExportContactsAsync call, on the context captured at that call.
        ''' e.Results carries the Boolean reply.
        ''' </summary>
        Public Event ExportContactsCompleted As System.EventHandler(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContactsCompletedEventArgs)
        
        ''' <summary>
        ''' Belongs to the EndExportContacts service operation, not to EndExportContacts the method.
        ''' </summary>
        Public Event EndExportContactsCompleted As System.EventHandler(Of ExportContacts_WPApp.ExportContacts_ServiceReference.EndExportContactsCompletedEventArgs)
        
        ''' <summary>
        ''' Raised once per ExportPhotosAsync call, carrying the Boolean reply. It is raised only
        ''' when a handler is attached by the time the completion is posted.
        ''' </summary>
        Public Event ExportPhotosCompleted As System.EventHandler(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportPhotosCompletedEventArgs)
        
        ''' <summary>
        ''' Carries the Boolean answer of CanImportToOutlook. As with every event here, the answer
        ''' is lost if no handler is attached.
        ''' </summary>
        Public Event CanImportToOutlookCompleted As System.EventHandler(Of ExportContacts_WPApp.ExportContacts_ServiceReference.CanImportToOutlookCompletedEventArgs)
        
        ''' <summary>
        ''' Completion event for CanExportToCSVAsync, raised on the context captured when that call
        ''' was made.
        ''' </summary>
        Public Event CanExportToCSVCompleted As System.EventHandler(Of ExportContacts_WPApp.ExportContacts_ServiceReference.CanExportToCSVCompletedEventArgs)
        
        ''' <summary>
        ''' Completion event for CanExportToXMLAsync, raised on the context captured when that call
        ''' was made.
        ''' </summary>
        Public Event CanExportToXMLCompleted As System.EventHandler(Of ExportContacts_WPApp.ExportContacts_ServiceReference.CanExportToXMLCompletedEventArgs)
        
        ''' <summary>
        ''' Completion event for CanExportToVCardAsync, raised on the context captured when that
        ''' call was made.
        ''' </summary>
        Public Event CanExportToVCardCompleted As System.EventHandler(Of ExportContacts_WPApp.ExportContacts_ServiceReference.CanExportToVCardCompletedEventArgs)
        
        ''' <summary>
        ''' Completion event for CanExportToQRCodeAsync, raised on the context captured when that
        ''' call was made.
        ''' </summary>
        Public Event CanExportToQRCodeCompleted As System.EventHandler(Of ExportContacts_WPApp.ExportContacts_ServiceReference.CanExportToQRCodeCompletedEventArgs)
        
        ''' <summary>
        ''' Completion event for CanConnectToWebServiceAsync. A communication failure appears here
        ''' as e.Error.
        ''' </summary>
        Public Event CanConnectToWebServiceCompleted As System.EventHandler(Of ExportContacts_WPApp.ExportContacts_ServiceReference.CanConnectToWebServiceCompletedEventArgs)
        
        ''' <summary>
        ''' Operations without a reply use plain AsyncCompletedEventArgs.
        ''' </summary>
        Public Event SendExceptionCompleted As System.EventHandler(Of System.ComponentModel.AsyncCompletedEventArgs)
        
        ''' <summary>
        ''' Raised after OpenAsync finishes. e.Error carries any failure to open the channel, since
        ''' OpenAsync itself does not throw for it.
        ''' </summary>
        Public Event OpenCompleted As System.EventHandler(Of System.ComponentModel.AsyncCompletedEventArgs)
        
        ''' <summary>
        ''' Raised after CloseAsync finishes, with e.Error set when closing failed.
        ''' </summary>
        Public Event CloseCompleted As System.EventHandler(Of System.ComponentModel.AsyncCompletedEventArgs)
        
        ''' <summary>
        ''' EditorBrowsable Advanced hides the Begin/End pair from IntelliSense, leaving the
        ''' event-based XxxAsync methods as the visible API. Every Begin call must be followed by
        ''' the matching End call with the same IAsyncResult.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginExportContacts(ByVal Guid As System.Guid, ByVal Contact As Contact, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginExportContacts
            ' MyBase.Channel is the ExportContactsClientChannel returned by CreateChannel, so this
            ' lands in its BeginExportContacts, which invokes the operation by its name string.
            Return MyBase.Channel.BeginExportContacts(Guid, Contact, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' If called before the operation has completed, this waits for the reply. It rethrows any
        ''' service fault or communication error from the call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndExportContacts(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndExportContacts
            ' Passes the same IAsyncResult back to the channel, where EndInvoke pairs it with the
            ' request started in BeginExportContacts.
            Return MyBase.Channel.EndExportContacts(result)
        End Function
        
        ''' <summary>
        ''' Adapter with the BeginOperationDelegate shape that InvokeAsync requires. It turns the
        ''' untyped input array back into the contract's typed arguments.
        ''' </summary>
        Private Function OnBeginExportContacts(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Arguments are unboxed by position: index 0 is the Guid and index 1 the Contact, as
            ' packed in ExportContactsAsync.
            Dim GuidValue As System.Guid = CType(inValues(0),System.Guid)
            ' A Contact passed as Nothing stays Nothing here and is sent that way. An element of
            ' another type makes CType throw before any message goes out.
            Dim ContactValue As Contact = CType(inValues(1),Contact)
            ' Calling through the ExportContacts interface reaches the public BeginExportContacts,
            ' which forwards to the channel.
            Return CType(Me,ExportContacts).BeginExportContacts(GuidValue, ContactValue, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Adapter with the EndOperationDelegate shape. It finishes the call and boxes the reply so
        ''' InvokeAsync can carry it without knowing its type.
        ''' </summary>
        Private Function OnEndExportContacts(ByVal result As System.IAsyncResult) As Object()
            ' Exceptions thrown here, such as service faults or communication failures, do not
            ' propagate to the caller. InvokeAsync catches them and hands them to the completed
            ' handler as e.Error.
            Dim retVal As Boolean = CType(Me,ExportContacts).EndExportContacts(result)
            ' returnValues(0) declares a one-element array. It arrives as e.Results in
            ' OnExportContactsCompleted, so the Boolean must stay at index 0.
            Dim returnValues(0) As Object
            returnValues(0) = retVal
            Return returnValues
        End Function
        
        ''' <summary>
        ''' The hidden backing field of the event is Nothing when no handler is attached. In that
        ''' case the reply, and any error from the call, is dropped without being seen.
        ''' </summary>
        Private Sub OnExportContactsCompleted(ByVal state As Object)
            If (Not (Me.ExportContactsCompletedEvent) Is Nothing) Then
                ' state is the InvokeAsyncCompletedEventArgs that InvokeAsync posts. Its Results
                ' is the array returned by OnEndExportContacts, or Nothing when the end step
                ' threw.
                Dim e As System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are handed to the operation-specific
                ' args in that order, unchanged.
                RaiseEvent ExportContactsCompleted(Me, New ExportContactsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Without a user state, handlers see e.UserState as Nothing.
        ''' </summary>
        Public Overloads Sub ExportContactsAsync(ByVal Guid As System.Guid, ByVal Contact As Contact)
            ' Calls from this overload all report the same Nothing user state, so a handler cannot
            ' tell several of them apart when they overlap.
            Me.ExportContactsAsync(Guid, Contact, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState comes back unchanged as e.UserState, so a handler can tell apart several calls
        ''' to the same operation that are in flight at once.
        ''' </summary>
        Public Overloads Sub ExportContactsAsync(ByVal Guid As System.Guid, ByVal Contact As Contact, ByVal userState As Object)
            ' Each delegate is created on first use and kept for the life of the client, so later
            ' calls reuse the same three delegates.
            If (Me.onBeginExportContactsDelegate Is Nothing) Then
                ' The begin delegate points at OnBeginExportContacts, which unpacks the object
                ' array built below.
                Me.onBeginExportContactsDelegate = AddressOf Me.OnBeginExportContacts
            End If
            If (Me.onEndExportContactsDelegate Is Nothing) Then
                Me.onEndExportContactsDelegate = AddressOf Me.OnEndExportContacts
            End If
            If (Me.onExportContactsCompletedDelegate Is Nothing) Then
                Me.onExportContactsCompletedDelegate = AddressOf Me.OnExportContactsCompleted
            End If
            ' InvokeAsync runs the begin delegate with this array and passes the resulting
            ' IAsyncResult to the end delegate. It then posts the completed delegate through the
            ' synchronization context current at this call, so a call started on the UI thread
            ' raises its event on the UI thread. The element order must match the indexes read in
            ' OnBeginExportContacts.
            MyBase.InvokeAsync(Me.onBeginExportContactsDelegate, New Object() {Guid, Contact}, Me.onEndExportContactsDelegate, Me.onExportContactsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Hidden Begin half of the service operation named EndExportContacts. It returns at once,
        ''' and the IAsyncResult must later be given to EndEndExportContacts.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginEndExportContacts(ByVal ExportData As ExportData, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginEndExportContacts
            ' Forwards to the channel, whose BeginEndExportContacts sends the ExportData under the
            ' operation name EndExportContacts.
            Return MyBase.Channel.BeginEndExportContacts(ExportData, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for and returns the Boolean reply of the EndExportContacts operation, throwing any
        ''' fault the service returned.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndEndExportContacts(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndEndExportContacts
            ' The IAsyncResult must be the one from BeginEndExportContacts. One from another
            ' operation does not pair with this call.
            Return MyBase.Channel.EndEndExportContacts(result)
        End Function
        
        ''' <summary>
        ''' Index 0 is the ExportData packed by EndExportContactsAsync.
        ''' </summary>
        Private Function OnBeginEndExportContacts(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' An ExportData of Nothing passes through as Nothing. An element of another type makes
            ' CType throw before anything is sent.
            Dim ExportDataValue As ExportData = CType(inValues(0),ExportData)
            ' Reaches the public BeginEndExportContacts through the interface, keeping one path to
            ' the channel for both the hidden and the event-based API.
            Return CType(Me,ExportContacts).BeginEndExportContacts(ExportDataValue, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The single Boolean reply goes into index 0 for EndExportContactsCompletedEventArgs.
        ''' </summary>
        Private Function OnEndEndExportContacts(ByVal result As System.IAsyncResult) As Object()
            ' If this throws, InvokeAsync reports the exception as e.Error on
            ' EndExportContactsCompleted and leaves Results as Nothing.
            Dim retVal As Boolean = CType(Me,ExportContacts).EndEndExportContacts(result)
            Dim returnValues(0) As Object
            returnValues(0) = retVal
            Return returnValues
        End Function
        
        ''' <summary>
        ''' With no handler attached, the result of finishing the export and any error are
        ''' discarded.
        ''' </summary>
        Private Sub OnEndExportContactsCompleted(ByVal state As Object)
            If (Not (Me.EndExportContactsCompletedEvent) Is Nothing) Then
                ' The posted state is the same InvokeAsyncCompletedEventArgs shape used by every
                ' operation in this class.
                Dim e As System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs)
                ' Passes the one-element Results array through to
                ' EndExportContactsCompletedEventArgs together with the error, cancel flag and
                ' user state.
                RaiseEvent EndExportContactsCompleted(Me, New EndExportContactsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Overload without a user state, so handlers see e.UserState as Nothing.
        ''' </summary>
        Public Overloads Sub EndExportContactsAsync(ByVal ExportData As ExportData)
            Me.EndExportContactsAsync(ExportData, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState returns as e.UserState on EndExportContactsCompleted.
        ''' </summary>
        Public Overloads Sub EndExportContactsAsync(ByVal ExportData As ExportData, ByVal userState As Object)
            ' Sets up the same lazily created trio as ExportContactsAsync, using the fields kept
            ' for the EndExportContacts operation.
            If (Me.onBeginEndExportContactsDelegate Is Nothing) Then
                Me.onBeginEndExportContactsDelegate = AddressOf Me.OnBeginEndExportContacts
            End If
            If (Me.onEndEndExportContactsDelegate Is Nothing) Then
                Me.onEndEndExportContactsDelegate = AddressOf Me.OnEndEndExportContacts
            End If
            If (Me.onEndExportContactsCompletedDelegate Is Nothing) Then
                Me.onEndExportContactsCompletedDelegate = AddressOf Me.OnEndExportContactsCompleted
            End If
            ' A one-element array holding the ExportData, matching the single read at index 0 in
            ' OnBeginEndExportContacts.
            MyBase.InvokeAsync(Me.onBeginEndExportContactsDelegate, New Object() {ExportData}, Me.onEndEndExportContactsDelegate, Me.onEndExportContactsCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' The picture travels as a Base64 string, about four characters for every three bytes. For
        ''' example, a 30,000-byte photo becomes a 40,000-character argument.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginExportPhotos(ByVal Guid As System.Guid, ByVal ContactDisplayName As String, ByVal PictureBase64String As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginExportPhotos
            ' Both strings reach the channel unchanged. This client does no encoding or size check
            ' of its own, so the caller supplies the picture already as Base64.
            Return MyBase.Channel.BeginExportPhotos(Guid, ContactDisplayName, PictureBase64String, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the service's Boolean reply for the photo call, or throws the fault or
        ''' communication error that ended it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndExportPhotos(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndExportPhotos
            ' Pairs with BeginExportPhotos through the IAsyncResult; the channel uses the same
            ' operation name on both sides.
            Return MyBase.Channel.EndExportPhotos(result)
        End Function
        
        ''' <summary>
        ''' Positions must match the array built in ExportPhotosAsync: Guid, display name, then the
        ''' Base64 picture.
        ''' </summary>
        Private Function OnBeginExportPhotos(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Index 0 holds the Guid; CType unboxes it back to a System.Guid.
            Dim GuidValue As System.Guid = CType(inValues(0),System.Guid)
            Dim ContactDisplayNameValue As String = CType(inValues(1),String)
            ' The picture string sits at index 2, after the display name at index 1.
            Dim PictureBase64StringValue As String = CType(inValues(2),String)
            Return CType(Me,ExportContacts).BeginExportPhotos(GuidValue, ContactDisplayNameValue, PictureBase64StringValue, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The Boolean reply is stored at index 0 of a one-element array.
        ''' </summary>
        Private Function OnEndExportPhotos(ByVal result As System.IAsyncResult) As Object()
            ' A fault thrown here does not reach the caller directly. InvokeAsync catches it and
            ' ExportPhotosCompleted shows it as e.Error.
            Dim retVal As Boolean = CType(Me,ExportContacts).EndExportPhotos(result)
            Dim returnValues(0) As Object
            returnValues(0) = retVal
            Return returnValues
        End Function
        
        ''' <summary>
        ''' Posted on the context captured by ExportPhotosAsync. It raises nothing if no handler is
        ''' attached.
        ''' </summary>
        Private Sub OnExportPhotosCompleted(ByVal state As Object)
            If (Not (Me.ExportPhotosCompletedEvent) Is Nothing) Then
                ' Results here is the array from OnEndExportPhotos, or Nothing when that step
                ' threw.
                Dim e As System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs)
                ' The four values pass through in order to ExportPhotosCompletedEventArgs.
                RaiseEvent ExportPhotosCompleted(Me, New ExportPhotosCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Overload that passes Nothing as the user state.
        ''' </summary>
        Public Overloads Sub ExportPhotosAsync(ByVal Guid As System.Guid, ByVal ContactDisplayName As String, ByVal PictureBase64String As String)
            Me.ExportPhotosAsync(Guid, ContactDisplayName, PictureBase64String, Nothing)
        End Sub
        
        ''' <summary>
        ''' The Guid is the same kind of first argument that ExportContacts takes. The three values
        ''' are packed in the order OnBeginExportPhotos reads them.
        ''' </summary>
        Public Overloads Sub ExportPhotosAsync(ByVal Guid As System.Guid, ByVal ContactDisplayName As String, ByVal PictureBase64String As String, ByVal userState As Object)
            ' Created on first call and reused afterwards, like the other delegates of this class.
            If (Me.onBeginExportPhotosDelegate Is Nothing) Then
                Me.onBeginExportPhotosDelegate = AddressOf Me.OnBeginExportPhotos
            End If
            If (Me.onEndExportPhotosDelegate Is Nothing) Then
                Me.onEndExportPhotosDelegate = AddressOf Me.OnEndExportPhotos
            End If
            If (Me.onExportPhotosCompletedDelegate Is Nothing) Then
                Me.onExportPhotosCompletedDelegate = AddressOf Me.OnExportPhotosCompleted
            End If
            ' The order here is Guid, display name, picture. Because both later values are
            ' Strings, swapping them would raise no cast error and would send the name and the
            ' picture in each other's place.
            MyBase.InvokeAsync(Me.onBeginExportPhotosDelegate, New Object() {Guid, ContactDisplayName, PictureBase64String}, Me.onEndExportPhotosDelegate, Me.onExportPhotosCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Takes only callback and state. The Boolean answer comes from EndCanImportToOutlook with
        ''' the returned IAsyncResult.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCanImportToOutlook(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginCanImportToOutlook
            ' Forwards to the channel, which calls BeginInvoke with an empty argument array for
            ' this operation.
            Return MyBase.Channel.BeginCanImportToOutlook(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Waits for the reply if needed and returns the service's Boolean, or throws the error
        ''' that ended the call.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCanImportToOutlook(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndCanImportToOutlook
            Return MyBase.Channel.EndCanImportToOutlook(result)
        End Function
        
        ''' <summary>
        ''' Keeps the delegate shape that InvokeAsync needs even though this operation has no input
        ''' values.
        ''' </summary>
        Private Function OnBeginCanImportToOutlook(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' inValues is ignored; InvokeAsync passes Nothing for this operation.
            Return CType(Me,ExportContacts).BeginCanImportToOutlook(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Boxes the Boolean at index 0, the same layout every Boolean operation here uses.
        ''' </summary>
        Private Function OnEndCanImportToOutlook(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Boolean = CType(Me,ExportContacts).EndCanImportToOutlook(result)
            Dim returnValues(0) As Object
            returnValues(0) = retVal
            Return returnValues
        End Function
        
        Private Sub OnCanImportToOutlookCompleted(ByVal state As Object)
            ' The availability answer reaches the caller only through this event, so without a
            ' handler it is lost.
            If (Not (Me.CanImportToOutlookCompletedEvent) Is Nothing) Then
                ' Results holds the one boxed Boolean, or is Nothing when the call failed.
                Dim e As System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs)
                ' The typed args receive Results, Error, Cancelled and UserState in that order.
                RaiseEvent CanImportToOutlookCompleted(Me, New CanImportToOutlookCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Overload without a user state, so e.UserState comes back as Nothing.
        ''' </summary>
        Public Overloads Sub CanImportToOutlookAsync()
            Me.CanImportToOutlookAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' userState returns unchanged as e.UserState on CanImportToOutlookCompleted.
        ''' </summary>
        Public Overloads Sub CanImportToOutlookAsync(ByVal userState As Object)
            ' Delegates are created on the first call and kept for the life of the client.
            If (Me.onBeginCanImportToOutlookDelegate Is Nothing) Then
                Me.onBeginCanImportToOutlookDelegate = AddressOf Me.OnBeginCanImportToOutlook
            End If
            If (Me.onEndCanImportToOutlookDelegate Is Nothing) Then
                Me.onEndCanImportToOutlookDelegate = AddressOf Me.OnEndCanImportToOutlook
            End If
            If (Me.onCanImportToOutlookCompletedDelegate Is Nothing) Then
                Me.onCanImportToOutlookCompletedDelegate = AddressOf Me.OnCanImportToOutlookCompleted
            End If
            ' This operation takes no inputs, so inValues is Nothing and OnBeginCanImportToOutlook
            ' never reads it.
            MyBase.InvokeAsync(Me.onBeginCanImportToOutlookDelegate, Nothing, Me.onEndCanImportToOutlookDelegate, Me.onCanImportToOutlookCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Hidden Begin half of the CSV check. It needs no inputs and must be finished with
        ''' EndCanExportToCSV.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCanExportToCSV(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginCanExportToCSV
            ' The channel sends the operation name CanExportToCSV with an empty argument array.
            Return MyBase.Channel.BeginCanExportToCSV(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean answer, or throws any service fault or communication error.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCanExportToCSV(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndCanExportToCSV
            Return MyBase.Channel.EndCanExportToCSV(result)
        End Function
        
        ''' <summary>
        ''' inValues is ignored, because CanExportToCSVAsync passes Nothing for this operation.
        ''' </summary>
        Private Function OnBeginCanExportToCSV(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return CType(Me,ExportContacts).BeginCanExportToCSV(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A failure thrown here is reported as e.Error on CanExportToCSVCompleted, with Results
        ''' left Nothing.
        ''' </summary>
        Private Function OnEndCanExportToCSV(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Boolean = CType(Me,ExportContacts).EndCanExportToCSV(result)
            Dim returnValues(0) As Object
            returnValues(0) = retVal
            Return returnValues
        End Function
        
        Private Sub OnCanExportToCSVCompleted(ByVal state As Object)
            ' The CSV answer is only visible through this event.
            If (Not (Me.CanExportToCSVCompletedEvent) Is Nothing) Then
                ' The posted state carries the one-element Results array built by
                ' OnEndCanExportToCSV.
                Dim e As System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs)
                RaiseEvent CanExportToCSVCompleted(Me, New CanExportToCSVCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as the user state.
        ''' </summary>
        Public Overloads Sub CanExportToCSVAsync()
            Me.CanExportToCSVAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' userState returns unchanged as e.UserState on CanExportToCSVCompleted.
        ''' </summary>
        Public Overloads Sub CanExportToCSVAsync(ByVal userState As Object)
            If (Me.onBeginCanExportToCSVDelegate Is Nothing) Then
                Me.onBeginCanExportToCSVDelegate = AddressOf Me.OnBeginCanExportToCSV
            End If
            If (Me.onEndCanExportToCSVDelegate Is Nothing) Then
                Me.onEndCanExportToCSVDelegate = AddressOf Me.OnEndCanExportToCSV
            End If
            If (Me.onCanExportToCSVCompletedDelegate Is Nothing) Then
                Me.onCanExportToCSVCompletedDelegate = AddressOf Me.OnCanExportToCSVCompleted
            End If
            ' With no inputs, Nothing is passed as the value array.
            MyBase.InvokeAsync(Me.onBeginCanExportToCSVDelegate, Nothing, Me.onEndCanExportToCSVDelegate, Me.onCanExportToCSVCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Hidden Begin half of the XML check, finished by EndCanExportToXML.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCanExportToXML(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginCanExportToXML
            ' The channel invokes the operation named CanExportToXML with no arguments.
            Return MyBase.Channel.BeginCanExportToXML(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean answer, or throws any service fault or communication error.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCanExportToXML(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndCanExportToXML
            Return MyBase.Channel.EndCanExportToXML(result)
        End Function
        
        ''' <summary>
        ''' Ignores inValues, which CanExportToXMLAsync passes as Nothing.
        ''' </summary>
        Private Function OnBeginCanExportToXML(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return CType(Me,ExportContacts).BeginCanExportToXML(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A failure thrown here is reported as e.Error on CanExportToXMLCompleted.
        ''' </summary>
        Private Function OnEndCanExportToXML(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Boolean = CType(Me,ExportContacts).EndCanExportToXML(result)
            Dim returnValues(0) As Object
            returnValues(0) = retVal
            Return returnValues
        End Function
        
        Private Sub OnCanExportToXMLCompleted(ByVal state As Object)
            ' The XML answer is only visible through this event.
            If (Not (Me.CanExportToXMLCompletedEvent) Is Nothing) Then
                ' Results is the array from OnEndCanExportToXML, or Nothing when that step threw.
                Dim e As System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs)
                RaiseEvent CanExportToXMLCompleted(Me, New CanExportToXMLCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as the user state.
        ''' </summary>
        Public Overloads Sub CanExportToXMLAsync()
            Me.CanExportToXMLAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' userState returns unchanged as e.UserState on CanExportToXMLCompleted.
        ''' </summary>
        Public Overloads Sub CanExportToXMLAsync(ByVal userState As Object)
            If (Me.onBeginCanExportToXMLDelegate Is Nothing) Then
                Me.onBeginCanExportToXMLDelegate = AddressOf Me.OnBeginCanExportToXML
            End If
            If (Me.onEndCanExportToXMLDelegate Is Nothing) Then
                Me.onEndCanExportToXMLDelegate = AddressOf Me.OnEndCanExportToXML
            End If
            If (Me.onCanExportToXMLCompletedDelegate Is Nothing) Then
                Me.onCanExportToXMLCompletedDelegate = AddressOf Me.OnCanExportToXMLCompleted
            End If
            ' Nothing is passed as the value array, because OnBeginCanExportToXML reads no inputs.
            MyBase.InvokeAsync(Me.onBeginCanExportToXMLDelegate, Nothing, Me.onEndCanExportToXMLDelegate, Me.onCanExportToXMLCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Hidden Begin half of the vCard check, finished by EndCanExportToVCard.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCanExportToVCard(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginCanExportToVCard
            ' The channel invokes the operation named CanExportToVCard with an empty argument
            ' array.
            Return MyBase.Channel.BeginCanExportToVCard(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean answer, or throws any service fault or communication error.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCanExportToVCard(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndCanExportToVCard
            Return MyBase.Channel.EndCanExportToVCard(result)
        End Function
        
        ''' <summary>
        ''' Ignores inValues, which CanExportToVCardAsync passes as Nothing.
        ''' </summary>
        Private Function OnBeginCanExportToVCard(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return CType(Me,ExportContacts).BeginCanExportToVCard(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A failure thrown here reaches CanExportToVCardCompleted as e.Error.
        ''' </summary>
        Private Function OnEndCanExportToVCard(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Boolean = CType(Me,ExportContacts).EndCanExportToVCard(result)
            Dim returnValues(0) As Object
            returnValues(0) = retVal
            Return returnValues
        End Function
        
        Private Sub OnCanExportToVCardCompleted(ByVal state As Object)
            ' The vCard answer is only visible through this event.
            If (Not (Me.CanExportToVCardCompletedEvent) Is Nothing) Then
                ' Results is the one-element array from OnEndCanExportToVCard, or Nothing on
                ' failure.
                Dim e As System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs)
                RaiseEvent CanExportToVCardCompleted(Me, New CanExportToVCardCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as the user state.
        ''' </summary>
        Public Overloads Sub CanExportToVCardAsync()
            Me.CanExportToVCardAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' userState returns unchanged as e.UserState on CanExportToVCardCompleted.
        ''' </summary>
        Public Overloads Sub CanExportToVCardAsync(ByVal userState As Object)
            If (Me.onBeginCanExportToVCardDelegate Is Nothing) Then
                Me.onBeginCanExportToVCardDelegate = AddressOf Me.OnBeginCanExportToVCard
            End If
            If (Me.onEndCanExportToVCardDelegate Is Nothing) Then
                Me.onEndCanExportToVCardDelegate = AddressOf Me.OnEndCanExportToVCard
            End If
            If (Me.onCanExportToVCardCompletedDelegate Is Nothing) Then
                Me.onCanExportToVCardCompletedDelegate = AddressOf Me.OnCanExportToVCardCompleted
            End If
            ' No inputs, so the value array is Nothing.
            MyBase.InvokeAsync(Me.onBeginCanExportToVCardDelegate, Nothing, Me.onEndCanExportToVCardDelegate, Me.onCanExportToVCardCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Hidden Begin half of the QR code check, finished by EndCanExportToQRCode.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCanExportToQRCode(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginCanExportToQRCode
            ' The channel invokes the operation named CanExportToQRCode with no arguments.
            Return MyBase.Channel.BeginCanExportToQRCode(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the Boolean answer, or throws any service fault or communication error.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCanExportToQRCode(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndCanExportToQRCode
            Return MyBase.Channel.EndCanExportToQRCode(result)
        End Function
        
        ''' <summary>
        ''' Ignores inValues, which CanExportToQRCodeAsync passes as Nothing.
        ''' </summary>
        Private Function OnBeginCanExportToQRCode(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return CType(Me,ExportContacts).BeginCanExportToQRCode(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' A failure thrown here reaches CanExportToQRCodeCompleted as e.Error.
        ''' </summary>
        Private Function OnEndCanExportToQRCode(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Boolean = CType(Me,ExportContacts).EndCanExportToQRCode(result)
            Dim returnValues(0) As Object
            returnValues(0) = retVal
            Return returnValues
        End Function
        
        Private Sub OnCanExportToQRCodeCompleted(ByVal state As Object)
            ' The QR code answer is only visible through this event.
            If (Not (Me.CanExportToQRCodeCompletedEvent) Is Nothing) Then
                ' Results is the array from OnEndCanExportToQRCode, or Nothing when that step
                ' threw.
                Dim e As System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs)
                RaiseEvent CanExportToQRCodeCompleted(Me, New CanExportToQRCodeCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as the user state.
        ''' </summary>
        Public Overloads Sub CanExportToQRCodeAsync()
            Me.CanExportToQRCodeAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' userState returns unchanged as e.UserState on CanExportToQRCodeCompleted.
        ''' </summary>
        Public Overloads Sub CanExportToQRCodeAsync(ByVal userState As Object)
            If (Me.onBeginCanExportToQRCodeDelegate Is Nothing) Then
                Me.onBeginCanExportToQRCodeDelegate = AddressOf Me.OnBeginCanExportToQRCode
            End If
            If (Me.onEndCanExportToQRCodeDelegate Is Nothing) Then
                Me.onEndCanExportToQRCodeDelegate = AddressOf Me.OnEndCanExportToQRCode
            End If
            If (Me.onCanExportToQRCodeCompletedDelegate Is Nothing) Then
                Me.onCanExportToQRCodeCompletedDelegate = AddressOf Me.OnCanExportToQRCodeCompleted
            End If
            ' No inputs, so the value array is Nothing.
            MyBase.InvokeAsync(Me.onBeginCanExportToQRCodeDelegate, Nothing, Me.onEndCanExportToQRCodeDelegate, Me.onCanExportToQRCodeCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Hidden Begin half of the connection check. Like the other checks, it sends no arguments.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginCanConnectToWebService(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginCanConnectToWebService
            ' Forwards to the channel, which invokes CanConnectToWebService by name.
            Return MyBase.Channel.BeginCanConnectToWebService(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Returns the service's Boolean. When the service cannot be reached, this throws instead
        ''' of returning False.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function EndCanConnectToWebService(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndCanConnectToWebService
            Return MyBase.Channel.EndCanConnectToWebService(result)
        End Function
        
        ''' <summary>
        ''' Ignores inValues, which CanConnectToWebServiceAsync passes as Nothing.
        ''' </summary>
        Private Function OnBeginCanConnectToWebService(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return CType(Me,ExportContacts).BeginCanConnectToWebService(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The exception from an unreachable service is raised here and handed on by InvokeAsync as
        ''' e.Error.
        ''' </summary>
        Private Function OnEndCanConnectToWebService(ByVal result As System.IAsyncResult) As Object()
            Dim retVal As Boolean = CType(Me,ExportContacts).EndCanConnectToWebService(result)
            Dim returnValues(0) As Object
            returnValues(0) = retVal
            Return returnValues
        End Function
        
        Private Sub OnCanConnectToWebServiceCompleted(ByVal state As Object)
            ' A failed connection check shows up as e.Error here rather than as a False result.
            If (Not (Me.CanConnectToWebServiceCompletedEvent) Is Nothing) Then
                ' Results is Nothing whenever Error is set, because the end step threw before
                ' building the array.
                Dim e As System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs)
                RaiseEvent CanConnectToWebServiceCompleted(Me, New CanConnectToWebServiceCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as the user state.
        ''' </summary>
        Public Overloads Sub CanConnectToWebServiceAsync()
            Me.CanConnectToWebServiceAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' userState returns unchanged as e.UserState on CanConnectToWebServiceCompleted.
        ''' </summary>
        Public Overloads Sub CanConnectToWebServiceAsync(ByVal userState As Object)
            If (Me.onBeginCanConnectToWebServiceDelegate Is Nothing) Then
                Me.onBeginCanConnectToWebServiceDelegate = AddressOf Me.OnBeginCanConnectToWebService
            End If
            If (Me.onEndCanConnectToWebServiceDelegate Is Nothing) Then
                Me.onEndCanConnectToWebServiceDelegate = AddressOf Me.OnEndCanConnectToWebService
            End If
            If (Me.onCanConnectToWebServiceCompletedDelegate Is Nothing) Then
                Me.onCanConnectToWebServiceCompletedDelegate = AddressOf Me.OnCanConnectToWebServiceCompleted
            End If
            ' No inputs, so the value array is Nothing.
            MyBase.InvokeAsync(Me.onBeginCanConnectToWebServiceDelegate, Nothing, Me.onEndCanConnectToWebServiceDelegate, Me.onCanConnectToWebServiceCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' Sends ExceptionText as the single argument. The operation returns no value.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Function BeginSendException(ByVal ExceptionText As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginSendException
            ' Forwards to the channel, which packs ExceptionText into a one-slot array.
            Return MyBase.Channel.BeginSendException(ExceptionText, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Still required after BeginSendException, because it completes the call and throws any
        ''' fault it met.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Sub EndSendException(ByVal result As System.IAsyncResult) Implements ExportContacts.EndSendException
            ' Passes the IAsyncResult through so the channel can pair it with the SendException
            ' request.
            MyBase.Channel.EndSendException(result)
        End Sub
        
        ''' <summary>
        ''' Reads the single text argument from index 0 of the array built in SendExceptionAsync.
        ''' </summary>
        Private Function OnBeginSendException(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' A Nothing text passes through as Nothing. A non-String element makes CType throw
            ' before sending.
            Dim ExceptionTextValue As String = CType(inValues(0),String)
            Return CType(Me,ExportContacts).BeginSendException(ExceptionTextValue, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Calls End only to complete the call and bring out any exception. There is no reply value
        ''' to box.
        ''' </summary>
        Private Function OnEndSendException(ByVal result As System.IAsyncResult) As Object()
            CType(Me,ExportContacts).EndSendException(result)
            ' SendException has no return value, so there is no result array. The completed event
            ' carries only the error, cancel flag and user state.
            Return Nothing
        End Function
        
        ''' <summary>
        ''' The event args are built only when a handler is attached, so without one a failure in
        ''' reporting the exception goes unseen.
        ''' </summary>
        Private Sub OnSendExceptionCompleted(ByVal state As Object)
            ' The handler check comes first, so nothing is built or raised when no handler is
            ' attached.
            If (Not (Me.SendExceptionCompletedEvent) Is Nothing) Then
                ' Results in this state is Nothing, because OnEndSendException returns no array.
                Dim e As System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs)
                ' Plain AsyncCompletedEventArgs is used because there is no reply to expose.
                RaiseEvent SendExceptionCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Passes Nothing as the user state.
        ''' </summary>
        Public Overloads Sub SendExceptionAsync(ByVal ExceptionText As String)
            Me.SendExceptionAsync(ExceptionText, Nothing)
        End Sub
        
        ''' <summary>
        ''' ExceptionText is sent as a single string argument.
        ''' </summary>
        Public Overloads Sub SendExceptionAsync(ByVal ExceptionText As String, ByVal userState As Object)
            ' Created on first use, like every other begin delegate here.
            If (Me.onBeginSendExceptionDelegate Is Nothing) Then
                Me.onBeginSendExceptionDelegate = AddressOf Me.OnBeginSendException
            End If
            If (Me.onEndSendExceptionDelegate Is Nothing) Then
                Me.onEndSendExceptionDelegate = AddressOf Me.OnEndSendException
            End If
            If (Me.onSendExceptionCompletedDelegate Is Nothing) Then
                Me.onSendExceptionCompletedDelegate = AddressOf Me.OnSendExceptionCompleted
            End If
            ' One-element array whose single value OnBeginSendException reads at index 0.
            MyBase.InvokeAsync(Me.onBeginSendExceptionDelegate, New Object() {ExceptionText}, Me.onEndSendExceptionDelegate, Me.onSendExceptionCompletedDelegate, userState)
        End Sub
        
        Private Function OnBeginOpen(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The cast to ICommunicationObject reaches the base BeginOpen. Opening then runs on
            ' the same InvokeAsync path as the operations, so OpenCompleted is raised on the
            ' caller's context like the other events.
            Return CType(Me,System.ServiceModel.ICommunicationObject).BeginOpen(callback, asyncState)
        End Function
        
        Private Function OnEndOpen(ByVal result As System.IAsyncResult) As Object()
            ' Open has no result, so Nothing goes back as the result array.
            CType(Me,System.ServiceModel.ICommunicationObject).EndOpen(result)
            ' No result array, so OpenCompleted receives only error, cancel flag and user state.
            Return Nothing
        End Function
        
        ''' <summary>
        ''' Open errors surface only through OpenCompleted.
        ''' </summary>
        Private Sub OnOpenCompleted(ByVal state As Object)
            ' Without a handler, an open failure is not reported anywhere.
            If (Not (Me.OpenCompletedEvent) Is Nothing) Then
                ' Cast back to the args type InvokeAsync posted; Results is unused for open.
                Dim e As System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs)
                ' Built as plain AsyncCompletedEventArgs, because opening yields no value.
                RaiseEvent OpenCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Starts opening with no user state; OpenCompleted reports the outcome.
        ''' </summary>
        Public Overloads Sub OpenAsync()
            Me.OpenAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the base asynchronous open and reports its outcome through OpenCompleted, raised
        ''' on the caller's context.
        ''' </summary>
        Public Overloads Sub OpenAsync(ByVal userState As Object)
            ' The open delegates are created once and reused for later OpenAsync calls.
            If (Me.onBeginOpenDelegate Is Nothing) Then
                Me.onBeginOpenDelegate = AddressOf Me.OnBeginOpen
            End If
            If (Me.onEndOpenDelegate Is Nothing) Then
                Me.onEndOpenDelegate = AddressOf Me.OnEndOpen
            End If
            If (Me.onOpenCompletedDelegate Is Nothing) Then
                Me.onOpenCompletedDelegate = AddressOf Me.OnOpenCompleted
            End If
            ' Opening has no inputs, so Nothing is passed as the value array.
            MyBase.InvokeAsync(Me.onBeginOpenDelegate, Nothing, Me.onEndOpenDelegate, Me.onOpenCompletedDelegate, userState)
        End Sub
        
        Private Function OnBeginClose(ByVal inValues() As Object, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Closing mirrors opening: it uses the base BeginClose through ICommunicationObject.
            Return CType(Me,System.ServiceModel.ICommunicationObject).BeginClose(callback, asyncState)
        End Function
        
        ''' <summary>
        ''' EndClose is still called so that a close failure is thrown here and reaches
        ''' CloseCompleted as e.Error.
        ''' </summary>
        Private Function OnEndClose(ByVal result As System.IAsyncResult) As Object()
            CType(Me,System.ServiceModel.ICommunicationObject).EndClose(result)
            ' Closing yields no value, so no result array is returned.
            Return Nothing
        End Function
        
        ''' <summary>
        ''' Close errors surface only through CloseCompleted.
        ''' </summary>
        Private Sub OnCloseCompleted(ByVal state As Object)
            ' Without a handler, a close failure is not reported anywhere.
            If (Not (Me.CloseCompletedEvent) Is Nothing) Then
                ' Cast back to the args type InvokeAsync posted; Results is unused for close.
                Dim e As System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs = CType(state,System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).InvokeAsyncCompletedEventArgs)
                ' Raised with plain AsyncCompletedEventArgs, as closing has no reply.
                RaiseEvent CloseCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Starts closing with no user state; CloseCompleted reports the outcome.
        ''' </summary>
        Public Overloads Sub CloseAsync()
            Me.CloseAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Begins the base asynchronous close through the same delegate trio pattern as OpenAsync.
        ''' </summary>
        Public Overloads Sub CloseAsync(ByVal userState As Object)
            ' Close delegates are created once and kept for the life of the client.
            If (Me.onBeginCloseDelegate Is Nothing) Then
                Me.onBeginCloseDelegate = AddressOf Me.OnBeginClose
            End If
            If (Me.onEndCloseDelegate Is Nothing) Then
                Me.onEndCloseDelegate = AddressOf Me.OnEndClose
            End If
            If (Me.onCloseCompletedDelegate Is Nothing) Then
                Me.onCloseCompletedDelegate = AddressOf Me.OnCloseCompleted
            End If
            ' Close travels the same InvokeAsync path, so CloseCompleted reports failures as
            ' e.Error instead of throwing here.
            MyBase.InvokeAsync(Me.onBeginCloseDelegate, Nothing, Me.onEndCloseDelegate, Me.onCloseCompletedDelegate, userState)
        End Sub
        
        ''' <summary>
        ''' ClientBase calls this when it builds its channel, so the MyBase.Channel used by every
        ''' Begin and End method above returns the instance made here.
        ''' </summary>
        Protected Overrides Function CreateChannel() As ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts
            ' Every call made through MyBase.Channel lands in this class rather than going to the
            ' service directly.
            Return New ExportContactsClientChannel(Me)
        End Function
        
        ''' <summary>
        ''' Implements the contract by packing arguments into an object array and invoking each
        ''' operation by its name string. Every Begin/End pair here must use the same name, and
        ''' arguments must keep the order the service declares.
        ''' </summary>
        Private Class ExportContactsClientChannel
            Inherits System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts).ChannelBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts)
            Implements ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts
            
            ''' <summary>
            ''' The owning client is passed to ChannelBase, which sends the BeginInvoke and
            ''' EndInvoke calls below through that client's channel.
            ''' </summary>
            Public Sub New(ByVal client As System.ServiceModel.ClientBase(Of ExportContacts_WPApp.ExportContacts_ServiceReference.ExportContacts))
                MyBase.New(client)
            End Sub
            
            Public Function BeginExportContacts(ByVal Guid As System.Guid, ByVal Contact As Contact, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginExportContacts
                ' VB array bounds are upper indexes, so _args(1) holds two slots. Guid must stay
                ' at 0 and Contact at 1, matching the parameter order of the service operation.
                Dim _args(1) As Object
                _args(0) = Guid
                _args(1) = Contact
                ' The string "ExportContacts" picks the contract operation. It must stay identical
                ' to the name passed to EndInvoke in EndExportContacts.
                Dim _result As System.IAsyncResult = MyBase.BeginInvoke("ExportContacts", _args, callback, asyncState)
                ' The IAsyncResult goes back up to the client, which must give it to
                ' EndExportContacts with the same operation name.
                Return _result
            End Function
            
            Public Function EndExportContacts(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndExportContacts
                ' The upper bound of -1 declares an empty array. EndInvoke fills this array with
                ' out and ref values, and the operation has none, so it stays empty.
                Dim _args(-1) As Object
                ' CType unboxes the reply to Boolean. A reply of another type throws here, inside
                ' the end delegate.
                Dim _result As Boolean = CType(MyBase.EndInvoke("ExportContacts", _args, result),Boolean)
                ' Returned to the client's EndExportContacts, and from there either to the caller
                ' or to OnEndExportContacts.
                Return _result
            End Function
            
            ''' <summary>
            ''' The service operation itself is named EndExportContacts, so its async pair becomes
            ''' BeginEndExportContacts and EndEndExportContacts. The EndExportContactsAsync method
            ''' and the EndExportContactsCompleted event belong to this second operation. They have
            ''' nothing to do with the End half of ExportContacts.
            ''' </summary>
            Public Function BeginEndExportContacts(ByVal ExportData As ExportData, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginEndExportContacts
                ' One slot holds the ExportData.
                Dim _args(0) As Object
                ' Index 0 holds the ExportData; _args(0) has exactly one slot.
                _args(0) = ExportData
                ' The name "EndExportContacts" here is the service operation's own name, not the
                ' End half of ExportContacts.
                Dim _result As System.IAsyncResult = MyBase.BeginInvoke("EndExportContacts", _args, callback, asyncState)
                Return _result
            End Function
            
            ''' <summary>
            ''' Finishes the EndExportContacts operation; the doubled End is the End half added to
            ''' that operation's name.
            ''' </summary>
            Public Function EndEndExportContacts(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndEndExportContacts
                Dim _args(-1) As Object
                ' The name must match the "EndExportContacts" passed to BeginInvoke above.
                Dim _result As Boolean = CType(MyBase.EndInvoke("EndExportContacts", _args, result),Boolean)
                ' The Boolean goes back to EndEndExportContacts on the client.
                Return _result
            End Function
            
            Public Function BeginExportPhotos(ByVal Guid As System.Guid, ByVal ContactDisplayName As String, ByVal PictureBase64String As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginExportPhotos
                ' Three slots, in the service's order: Guid, display name, Base64 picture.
                Dim _args(2) As Object
                _args(0) = Guid
                _args(1) = ContactDisplayName
                _args(2) = PictureBase64String
                ' Its upper bound is 2, so _args(2) holds three slots, indexes 0 to 2. The string
                ' "ExportPhotos" selects the operation and must match the one in EndExportPhotos.
                Dim _result As System.IAsyncResult = MyBase.BeginInvoke("ExportPhotos", _args, callback, asyncState)
                Return _result
            End Function
            
            ''' <summary>
            ''' Empty array for out and ref values, as the operation has none.
            ''' </summary>
            Public Function EndExportPhotos(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndExportPhotos
                Dim _args(-1) As Object
                ' The name must match the "ExportPhotos" used in BeginExportPhotos.
                Dim _result As Boolean = CType(MyBase.EndInvoke("ExportPhotos", _args, result),Boolean)
                ' Returned to the client's EndExportPhotos.
                Return _result
            End Function
            
            Public Function BeginCanImportToOutlook(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginCanImportToOutlook
                ' With no inputs, BeginInvoke still gets an empty array.
                Dim _args(-1) As Object
                ' The name must match the one passed to EndInvoke in EndCanImportToOutlook.
                Dim _result As System.IAsyncResult = MyBase.BeginInvoke("CanImportToOutlook", _args, callback, asyncState)
                Return _result
            End Function
            
            ''' <summary>
            ''' Finishes the call under the same name and unboxes the Boolean reply. A fault from
            ''' the service is thrown from EndInvoke.
            ''' </summary>
            Public Function EndCanImportToOutlook(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndCanImportToOutlook
                Dim _args(-1) As Object
                Dim _result As Boolean = CType(MyBase.EndInvoke("CanImportToOutlook", _args, result),Boolean)
                Return _result
            End Function
            
            ''' <summary>
            ''' Same no-input pattern: an empty array and the operation name.
            ''' </summary>
            Public Function BeginCanExportToCSV(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginCanExportToCSV
                Dim _args(-1) As Object
                ' The name "CanExportToCSV" must match the one used in EndCanExportToCSV.
                Dim _result As System.IAsyncResult = MyBase.BeginInvoke("CanExportToCSV", _args, callback, asyncState)
                Return _result
            End Function
            
            ''' <summary>
            ''' Unboxes the Boolean reply; a reply of another type makes CType throw.
            ''' </summary>
            Public Function EndCanExportToCSV(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndCanExportToCSV
                Dim _args(-1) As Object
                Dim _result As Boolean = CType(MyBase.EndInvoke("CanExportToCSV", _args, result),Boolean)
                Return _result
            End Function
            
            ''' <summary>
            ''' Same no-input pattern as the other checks.
            ''' </summary>
            Public Function BeginCanExportToXML(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginCanExportToXML
                Dim _args(-1) As Object
                ' The name "CanExportToXML" must match the one used in EndCanExportToXML.
                Dim _result As System.IAsyncResult = MyBase.BeginInvoke("CanExportToXML", _args, callback, asyncState)
                Return _result
            End Function
            
            ''' <summary>
            ''' Unboxes the Boolean reply; a reply of another type makes CType throw.
            ''' </summary>
            Public Function EndCanExportToXML(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndCanExportToXML
                Dim _args(-1) As Object
                Dim _result As Boolean = CType(MyBase.EndInvoke("CanExportToXML", _args, result),Boolean)
                Return _result
            End Function
            
            ''' <summary>
            ''' Same no-input pattern as the other checks.
            ''' </summary>
            Public Function BeginCanExportToVCard(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginCanExportToVCard
                Dim _args(-1) As Object
                ' The name "CanExportToVCard" must match the one used in EndCanExportToVCard.
                Dim _result As System.IAsyncResult = MyBase.BeginInvoke("CanExportToVCard", _args, callback, asyncState)
                Return _result
            End Function
            
            ''' <summary>
            ''' Unboxes the Boolean reply; a reply of another type makes CType throw.
            ''' </summary>
            Public Function EndCanExportToVCard(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndCanExportToVCard
                Dim _args(-1) As Object
                Dim _result As Boolean = CType(MyBase.EndInvoke("CanExportToVCard", _args, result),Boolean)
                Return _result
            End Function
            
            ''' <summary>
            ''' Same no-input pattern as the other checks.
            ''' </summary>
            Public Function BeginCanExportToQRCode(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginCanExportToQRCode
                Dim _args(-1) As Object
                ' The name "CanExportToQRCode" must match the one used in EndCanExportToQRCode.
                Dim _result As System.IAsyncResult = MyBase.BeginInvoke("CanExportToQRCode", _args, callback, asyncState)
                Return _result
            End Function
            
            ''' <summary>
            ''' Unboxes the Boolean reply; a reply of another type makes CType throw.
            ''' </summary>
            Public Function EndCanExportToQRCode(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndCanExportToQRCode
                Dim _args(-1) As Object
                Dim _result As Boolean = CType(MyBase.EndInvoke("CanExportToQRCode", _args, result),Boolean)
                Return _result
            End Function
            
            ''' <summary>
            ''' Same no-input pattern as the other checks.
            ''' </summary>
            Public Function BeginCanConnectToWebService(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginCanConnectToWebService
                Dim _args(-1) As Object
                ' The name "CanConnectToWebService" must match the one used in
                ' EndCanConnectToWebService.
                Dim _result As System.IAsyncResult = MyBase.BeginInvoke("CanConnectToWebService", _args, callback, asyncState)
                Return _result
            End Function
            
            ''' <summary>
            ''' An unreachable service makes EndInvoke throw here rather than return False.
            ''' </summary>
            Public Function EndCanConnectToWebService(ByVal result As System.IAsyncResult) As Boolean Implements ExportContacts.EndCanConnectToWebService
                Dim _args(-1) As Object
                Dim _result As Boolean = CType(MyBase.EndInvoke("CanConnectToWebService", _args, result),Boolean)
                Return _result
            End Function
            
            ''' <summary>
            ''' Packs the exception text into a one-slot array for the SendException operation.
            ''' </summary>
            Public Function BeginSendException(ByVal ExceptionText As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult Implements ExportContacts.BeginSendException
                ' One slot holds the exception text.
                Dim _args(0) As Object
                _args(0) = ExceptionText
                ' The name "SendException" must match the one used in EndSendException.
                Dim _result As System.IAsyncResult = MyBase.BeginInvoke("SendException", _args, callback, asyncState)
                Return _result
            End Function
            
            Public Sub EndSendException(ByVal result As System.IAsyncResult) Implements ExportContacts.EndSendException
                ' The array is still empty, and EndInvoke is still required even though nothing is
                ' returned. Without it the reply is never collected, and a fault from the service
                ' surfaces only here.
                Dim _args(-1) As Object
                ' The value EndInvoke returns is discarded, because the operation defines no reply
                ' value.
                MyBase.EndInvoke("SendException", _args, result)
            End Sub
        End Class
    End Class
End Namespace
