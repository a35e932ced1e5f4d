Imports System.Runtime.Serialization


Namespace ExportContacts_ServiceReference
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ContactEMailAddress", [Namespace]:="http://schemas.datacontract.org/2004/07/ExportContacts_ServiceHost")>  _
    Public Class ContactEMailAddress
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Both fields start as Nothing. No setter checks format or length, so any string,
        ''' including an empty one, is stored as given.
        ''' </summary>
        Private EMailAddressField As String
        
        Private KindField As String
        
        ''' <summary>
        ''' With no Name given, the property name is the member name in the message, so renaming
        ''' EMailAddress breaks the exchange with the service.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EMailAddress() As String
            Get
                Return Me.EMailAddressField
            End Get
            Set
                ' Compares references, not text. Assigning the same string instance raises
                ' nothing, but an equal string in a new instance still raises PropertyChanged.
                ' Replacing Nothing with Nothing is silent too.
                If (Object.ReferenceEquals(Me.EMailAddressField, value) <> true) Then
                    Me.EMailAddressField = value
                    Me.RaisePropertyChanged("EMailAddress")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Kind() As String
            Get
                Return Me.KindField
            End Get
            Set
                If (Object.ReferenceEquals(Me.KindField, value) <> true) Then
                    Me.KindField = value
                    Me.RaisePropertyChanged("Kind")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Raised synchronously on whichever thread runs the setter, so handlers that touch the UI
        ''' need the property set on the UI thread.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the delegate field Visual Basic creates for the event.
            ' Copying it to a local first means a handler removed on another thread between the
            ' check and the call cannot leave Nothing to invoke.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ContactPhoneNumber", [Namespace]:="http://schemas.datacontract.org/2004/07/ExportContacts_ServiceHost")>  _
    Public Class ContactPhoneNumber
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private KindField As String
        
        Private PhoneNumberField As String
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Kind() As String
            Get
                Return Me.KindField
            End Get
            Set
                ' Same reference check as in ContactEMailAddress: an equal phone kind in a new
                ' string instance still raises PropertyChanged.
                If (Object.ReferenceEquals(Me.KindField, value) <> true) Then
                    Me.KindField = value
                    Me.RaisePropertyChanged("Kind")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' As with EMailAddress, the property name is the member name in the message, so renaming
        ''' PhoneNumber breaks the exchange.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PhoneNumber() As String
            Get
                Return Me.PhoneNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PhoneNumberField, value) <> true) Then
                    Me.PhoneNumberField = value
                    Me.RaisePropertyChanged("PhoneNumber")
                End If
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copied to a local for the same reason as in ContactEMailAddress, so an unsubscribe
            ' between check and call cannot cause a null call.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Each completed-event class below carries only the Boolean success flag of its service call
    ''' plus the error, cancel state and user state of AsyncCompletedEventArgs.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ExportContactsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps a reference to the caller's array rather than a copy, so later changes to that
            ' array show through Result.
            Me.results = results
        End Sub
        
        '''<summary>
        '''Returns the value of the result produced by the asynchronous operation.
        '''</summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws before the result is read. An error passed to the constructor is rethrown
                ' wrapped, and a cancelled call throws as well, so callers check Error and
                ' Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' The service's return value is the first array element; a Nothing there converts
                ' to False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class EndExportContactsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Returns the value of the result produced by the asynchronous operation.
        '''</summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Same rule as ExportContacts: an error or cancellation throws here instead of
                ' returning a flag.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ExportPhotosCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Returns the value of the result produced by the asynchronous operation.
        '''</summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CanImportToOutlookCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Returns the value of the result produced by the asynchronous operation.
        '''</summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' Throws instead of returning False when the call failed or was cancelled, so a
                ' False here always came back from the service.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CanExportToCSVCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Returns the value of the result produced by the asynchronous operation.
        '''</summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CanExportToXMLCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Returns the value of the result produced by the asynchronous operation.
        '''</summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CanExportToVCardCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Returns the value of the result produced by the asynchronous operation.
        '''</summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class CanExportToQRCodeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Returns the value of the result produced by the asynchronous operation.
        '''</summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class CanConnectToWebServiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Returns the value of the result produced by the asynchronous operation.
        '''</summary>
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' A failed connection shows up as an exception from this getter, not as False;
                ' only a reply from the service yields a flag.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
