Imports System.Runtime.Serialization

Namespace ExportContacts_ServiceReference
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="Contact", [Namespace]:="http://schemas.datacontract.org/2004/07/ExportContacts_ServiceHost")>  _
    Partial Public Class Contact
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Data contract for one contact as sent to the service. Name and Namespace must match the
        ''' service's contract, or the service side won't read the members. The class is Partial, so
        ''' additions can go in a separate file. Multi-valued details are lists, and a list left as
        ''' Nothing is serialized as nil rather than as an empty list.
        ''' </summary>
        Private AddressesField As System.Collections.Generic.List(Of ContactAddress)
        
        Private BirthdaysField As System.Collections.Generic.List(Of Date)
        
        Private ChildrensField As System.Collections.Generic.List(Of String)
        
        Private CompaniesField As System.Collections.Generic.List(Of ContactCompany)
        
        Private CompleteNameField As ContactCompleteName
        
        Private DisplayNameField As String
        
        Private EMailAddressesField As System.Collections.Generic.List(Of ContactEMailAddress)
        
        Private NotesField As System.Collections.Generic.List(Of String)
        
        Private PhoneNumbersField As System.Collections.Generic.List(Of ContactPhoneNumber)
        
        ''' <summary>
        ''' The photo is carried as a string, so image data must be encoded as text before it is
        ''' set.
        ''' </summary>
        Private PhotoField As String
        
        Private SignificantOthersField As System.Collections.Generic.List(Of String)
        
        Private WebSitesField As System.Collections.Generic.List(Of String)
        
        ''' <summary>
        ''' Hidden from designer property grids. Bindings still receive the event.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' DataMember without a Name uses the property name as the element name, so renaming a
        ''' property changes what is sent to the service.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Addresses() As System.Collections.Generic.List(Of ContactAddress)
            Get
                Return Me.AddressesField
            End Get
            Set
                ' The setters compare references, not values. Assigning an equal but distinct list
                ' or string still raises PropertyChanged, and changing a list in place raises
                ' nothing.
                If (Object.ReferenceEquals(Me.AddressesField, value) <> true) Then
                    Me.AddressesField = value
                    Me.RaisePropertyChanged("Addresses")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Birthdays() As System.Collections.Generic.List(Of Date)
            Get
                Return Me.BirthdaysField
            End Get
            Set
                If (Object.ReferenceEquals(Me.BirthdaysField, value) <> true) Then
                    Me.BirthdaysField = value
                    Me.RaisePropertyChanged("Birthdays")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Childrens() As System.Collections.Generic.List(Of String)
            Get
                Return Me.ChildrensField
            End Get
            Set
                If (Object.ReferenceEquals(Me.ChildrensField, value) <> true) Then
                    Me.ChildrensField = value
                    Me.RaisePropertyChanged("Childrens")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Companies() As System.Collections.Generic.List(Of ContactCompany)
            Get
                Return Me.CompaniesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CompaniesField, value) <> true) Then
                    Me.CompaniesField = value
                    Me.RaisePropertyChanged("Companies")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CompleteName() As ContactCompleteName
            Get
                Return Me.CompleteNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CompleteNameField, value) <> true) Then
                    Me.CompleteNameField = value
                    Me.RaisePropertyChanged("CompleteName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DisplayName() As String
            Get
                Return Me.DisplayNameField
            End Get
            Set
                ' For strings too, only a different instance counts as a change: a new string with
                ' the same text still raises PropertyChanged.
                If (Object.ReferenceEquals(Me.DisplayNameField, value) <> true) Then
                    Me.DisplayNameField = value
                    Me.RaisePropertyChanged("DisplayName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EMailAddresses() As System.Collections.Generic.List(Of ContactEMailAddress)
            Get
                Return Me.EMailAddressesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.EMailAddressesField, value) <> true) Then
                    Me.EMailAddressesField = value
                    Me.RaisePropertyChanged("EMailAddresses")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Notes() As System.Collections.Generic.List(Of String)
            Get
                Return Me.NotesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NotesField, value) <> true) Then
                    Me.NotesField = value
                    Me.RaisePropertyChanged("Notes")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PhoneNumbers() As System.Collections.Generic.List(Of ContactPhoneNumber)
            Get
                Return Me.PhoneNumbersField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PhoneNumbersField, value) <> true) Then
                    Me.PhoneNumbersField = value
                    Me.RaisePropertyChanged("PhoneNumbers")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Photo() As String
            Get
                Return Me.PhotoField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PhotoField, value) <> true) Then
                    Me.PhotoField = value
                    Me.RaisePropertyChanged("Photo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SignificantOthers() As System.Collections.Generic.List(Of String)
            Get
                Return Me.SignificantOthersField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SignificantOthersField, value) <> true) Then
                    Me.SignificantOthersField = value
                    Me.RaisePropertyChanged("SignificantOthers")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property WebSites() As System.Collections.Generic.List(Of String)
            Get
                Return Me.WebSitesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.WebSitesField, value) <> true) Then
                    Me.WebSitesField = value
                    Me.RaisePropertyChanged("WebSites")
                End If
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The handler is copied to a local first, so a subscriber removed between the check
            ' and the call can't lead to invoking Nothing.
            Dim propertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ContactCompany", [Namespace]:="http://schemas.datacontract.org/2004/07/ExportContacts_ServiceHost")>  _
    Partial Public Class ContactCompany
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Data contract for one company entry of a contact. A Contact holds these in its Companies
        ''' list. Name and Namespace must match the service's contract.
        ''' </summary>
        Private CompanyNameField As String
        
        Private JobTitleField As String
        
        Private OfficeLocationField As String
        
        Private YomiCompanyNameField As String
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The element name is the property name, as in Contact.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CompanyName() As String
            Get
                Return Me.CompanyNameField
            End Get
            Set
                ' The change check compares references, so equal text in a new string instance
                ' still raises PropertyChanged.
                If (Object.ReferenceEquals(Me.CompanyNameField, value) <> true) Then
                    Me.CompanyNameField = value
                    Me.RaisePropertyChanged("CompanyName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property JobTitle() As String
            Get
                Return Me.JobTitleField
            End Get
            Set
                If (Object.ReferenceEquals(Me.JobTitleField, value) <> true) Then
                    Me.JobTitleField = value
                    Me.RaisePropertyChanged("JobTitle")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OfficeLocation() As String
            Get
                Return Me.OfficeLocationField
            End Get
            Set
                If (Object.ReferenceEquals(Me.OfficeLocationField, value) <> true) Then
                    Me.OfficeLocationField = value
                    Me.RaisePropertyChanged("OfficeLocation")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property YomiCompanyName() As String
            Get
                Return Me.YomiCompanyNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.YomiCompanyNameField, value) <> true) Then
                    Me.YomiCompanyNameField = value
                    Me.RaisePropertyChanged("YomiCompanyName")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Each class has its own copy because the event belongs to that class. As in Contact, the
        ''' handler is read into a local before it is checked and invoked.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Namespace
