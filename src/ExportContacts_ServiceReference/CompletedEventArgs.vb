' Nine event-argument classes carry the outcome of asynchronous service calls, one class per
' operation, and all nine share the same layout. Each constructor hands the error, cancellation
' flag and user state to AsyncCompletedEventArgs and keeps the raw results array. The Result
' property first lets the base class throw if the call failed or was cancelled. Only then does it
' read element 0 of the array and convert it to Boolean. Whoever raises the completion event must
' therefore pass an array whose first slot holds the operation's Boolean answer.
Imports System.Runtime.Serialization


Namespace ExportContacts_ServiceReference
    
    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these members rather than into them, so
    ''' breakpoints inside them are skipped when stepping.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class ExportContactsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the array exactly as the constructor received it, and Result only ever reads index
        ''' 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Error, Cancelled and UserState on the base class come from these arguments, and the
        ''' results array is stored unchanged without any check.
        ''' </summary>
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Returns the value of the result produced by the asynchronous operation.
        '''</summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' If Error is set, this throws a TargetInvocationException wrapping it, and if
                ' Cancelled is True it throws InvalidOperationException. Handlers should test
                ' Error and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' With results = {True} this returns True. A Nothing element converts to False
                ' under the CType rules. An empty array raises IndexOutOfRangeException, and a
                ' Nothing array raises NullReferenceException.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same shape as the ExportContacts class above, for the EndExportContacts operation.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class EndExportContactsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' The base constructor runs first, so the completion state is fixed before the results are
        ''' attached.
        ''' </summary>
        Public Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<summary>
        '''Returns the value of the result produced by the asynchronous operation.
        '''</summary>
        Public ReadOnly Property Result() As Boolean
            Get
                ' The guard comes before the read, so a faulted or cancelled call never reaches
                ' the array, even when the array is Nothing.
                Me.RaiseExceptionIfNecessary
                ' Element 0 must hold a Boolean-convertible value; a boxed String such as "True"
                ' also converts under VB rules.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for ExportPhotos, following the same pattern.
    ''' </summary>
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
                ' Reads element 0 only, and any further elements in the array are ignored.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for CanImportToOutlook, with the same guard-then-convert Result.
    ''' </summary>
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
                Me.RaiseExceptionIfNecessary
                ' With results = {Nothing} and no error, this yields False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for CanExportToCSV.
    ''' </summary>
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
                ' Each read of Result repeats the guard and the conversion, and nothing is cached.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for CanExportToXML.
    ''' </summary>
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
                ' An element that cannot convert to Boolean, such as a non-numeric object, raises
                ' InvalidCastException here.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for CanExportToVCard.
    ''' </summary>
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
    
    ''' <summary>
    ''' Completion arguments for CanExportToQRCode.
    ''' </summary>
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
                ' Result is read-only, so the stored answer cannot be replaced after construction,
                ' although the array itself is shared with the caller.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for CanConnectToWebService.
    ''' </summary>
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
                ' A failed connection attempt surfaces here as a thrown exception rather than as a
                ' False result.
                Me.RaiseExceptionIfNecessary
                ' False here therefore means the service answered False, or that element 0 was
                ' Nothing.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
End Namespace
