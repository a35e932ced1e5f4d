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
        
        ''' <summary>
        ''' Each Date keeps its Kind, and the serializer writes that Kind into the text: a UTC value
        ''' gets a zone marker, a local one gets its offset, and an unspecified one gets neither.
        ''' The same birthday can therefore reach the service in different forms depending on how
        ''' the Date was built.
        ''' </summary>
        Private BirthdaysField As System.Collections.Generic.List(Of Date)
        
        ''' <summary>
        ''' No setter or list inspects entries, so duplicates, empty strings and Nothing entries are
        ''' all passed on to the service as given.
        ''' </summary>
        Private ChildrensField As System.Collections.Generic.List(Of String)
        
        ''' <summary>
        ''' Each ContactCompany raises its own PropertyChanged. The Contact never subscribes to its
        ''' entries, so editing a company inside this list raises nothing on the Contact.
        ''' </summary>
        Private CompaniesField As System.Collections.Generic.List(Of ContactCompany)
        
        ''' <summary>
        ''' A single nested object rather than a list. It stays Nothing until assigned, and is then
        ''' sent as a nil element in the same way as an unset list.
        ''' </summary>
        Private CompleteNameField As ContactCompleteName
        
        ''' <summary>
        ''' Stored apart from CompleteName. Nothing in these classes builds one from the other, so
        ''' the two can hold names that disagree.
        ''' </summary>
        Private DisplayNameField As String
        
        ''' <summary>
        ''' Holds ContactEMailAddress entries. That class is not Partial and has no hidden event,
        ''' unlike the classes around it.
        ''' </summary>
        Private EMailAddressesField As System.Collections.Generic.List(Of ContactEMailAddress)
        
        ''' <summary>
        ''' Free text entries with no length limit or check in these classes.
        ''' </summary>
        Private NotesField As System.Collections.Generic.List(Of String)
        
        ''' <summary>
        ''' Holds ContactPhoneNumber entries. Each entry's Kind and PhoneNumber are plain strings
        ''' with no format check.
        ''' </summary>
        Private PhoneNumbersField As System.Collections.Generic.List(Of ContactPhoneNumber)
        
        ''' <summary>
        ''' The photo is carried as a string, so image data must be encoded as text before it is
        ''' set.
        ''' </summary>
        Private PhotoField As String
        
        ''' <summary>
        ''' Same shape as Childrens: a list of plain strings, Nothing until assigned.
        ''' </summary>
        Private SignificantOthersField As System.Collections.Generic.List(Of String)
        
        ''' <summary>
        ''' Site addresses are kept as plain strings. Nothing here parses or checks them.
        ''' </summary>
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
                ' Hands out the list the Contact itself holds, not a copy, so Add or Remove on the
                ' result changes this contact directly.
                Return Me.AddressesField
            End Get
            Set
                ' The setters compare references, not values. Assigning an equal but distinct list
                ' or string still raises PropertyChanged, and changing a list in place raises
                ' nothing.
                If (Object.ReferenceEquals(Me.AddressesField, value) <> true) Then
                    ' The field is assigned before the event is raised, so a handler that reads
                    ' Addresses already sees the new list.
                    Me.AddressesField = value
                    ' The name is a string literal that must match the property name exactly,
                    ' because bindings look listeners up by that text. If the property is renamed
                    ' and this string is not, the event reports a name no listener watches.
                    Me.RaisePropertyChanged("Addresses")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Members with no Order are written in alphabetical order of their names. Addresses
        ''' therefore comes first and WebSites last, whatever order the properties are declared in.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Birthdays() As System.Collections.Generic.List(Of Date)
            Get
                ' Returns the held list itself, so changes made through it bypass the setter.
                Return Me.BirthdaysField
            End Get
            Set
                ' For example, going from Nothing to a new List(Of Date) gives different
                ' references, so the field is set and "Birthdays" is raised. Assigning that same
                ' list again is silent.
                If (Object.ReferenceEquals(Me.BirthdaysField, value) <> true) Then
                    Me.BirthdaysField = value
                    Me.RaisePropertyChanged("Birthdays")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Childrens() As System.Collections.Generic.List(Of String)
            Get
                ' A caller that fills this list in place after reading it raises no notification,
                ' since only the setter raises the event.
                Return Me.ChildrensField
            End Get
            Set
                ' Setting Nothing while a list is held counts as a change. "Childrens" is raised,
                ' and the member is then serialized as nil.
                If (Object.ReferenceEquals(Me.ChildrensField, value) <> true) Then
                    Me.ChildrensField = value
                    Me.RaisePropertyChanged("Childrens")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Companies() As System.Collections.Generic.List(Of ContactCompany)
            Get
                ' Shared reference: editing the returned list edits this contact's companies.
                Return Me.CompaniesField
            End Get
            Set
                ' Only the list reference is compared here. Entries inside the list are never
                ' inspected.
                If (Object.ReferenceEquals(Me.CompaniesField, value) <> true) Then
                    Me.CompaniesField = value
                    Me.RaisePropertyChanged("Companies")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' The nested object is written inline as its own ContactCompleteName contract, inside the
        ''' element for this member.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CompleteName() As ContactCompleteName
            Get
                Return Me.CompleteNameField
            End Get
            Set
                ' A replacement raises "CompleteName", but handlers attached to the old object's
                ' own PropertyChanged stay on that old object. They must be moved to the new
                ' instance to keep hearing name-part changes.
                If (Object.ReferenceEquals(Me.CompleteNameField, value) <> true) Then
                    Me.CompleteNameField = value
                    ' Only the swap of the whole object is reported here. Changing FirstName or
                    ' another part on the existing object raises on the ContactCompleteName alone.
                    Me.RaisePropertyChanged("CompleteName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property DisplayName() As String
            Get
                ' May be Nothing. Nothing in this class supplies a fallback from CompleteName.
                Return Me.DisplayNameField
            End Get
            Set
                ' For strings too, only a different instance counts as a change: a new string with
                ' the same text still raises PropertyChanged.
                If (Object.ReferenceEquals(Me.DisplayNameField, value) <> true) Then
                    ' Stored exactly as given, including empty or whitespace-only text.
                    Me.DisplayNameField = value
                    Me.RaisePropertyChanged("DisplayName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EMailAddresses() As System.Collections.Generic.List(Of ContactEMailAddress)
            Get
                ' Returns the shared list. The ContactEMailAddress entries inside raise their own
                ' events, which this Contact does not relay.
                Return Me.EMailAddressesField
            End Get
            Set
                ' Same reference rule as the other lists: a new list with identical entries still
                ' raises "EMailAddresses".
                If (Object.ReferenceEquals(Me.EMailAddressesField, value) <> true) Then
                    Me.EMailAddressesField = value
                    Me.RaisePropertyChanged("EMailAddresses")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Notes() As System.Collections.Generic.List(Of String)
            Get
                ' Returns the list itself, not a copy.
                Return Me.NotesField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NotesField, value) <> true) Then
                    ' No trimming or filtering is done on the way in, so the list is kept exactly
                    ' as the caller built it.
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
                ' A new list built with the same phone numbers is a different reference, so it
                ' still raises "PhoneNumbers".
                If (Object.ReferenceEquals(Me.PhoneNumbersField, value) <> true) Then
                    Me.PhoneNumbersField = value
                    Me.RaisePropertyChanged("PhoneNumbers")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Photo() As String
            Get
                ' Returns the stored text unchanged. Turning it back into image bytes is left to
                ' the caller.
                Return Me.PhotoField
            End Get
            Set
                ' The cost of this check does not depend on the photo's length, because no text is
                ' compared. An identical encoded image rebuilt as a new string therefore still
                ' counts as a change.
                If (Object.ReferenceEquals(Me.PhotoField, value) <> true) Then
                    Me.PhotoField = value
                    Me.RaisePropertyChanged("Photo")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SignificantOthers() As System.Collections.Generic.List(Of String)
            Get
                ' Same sharing as the other list getters: the caller and the Contact hold one
                ' list.
                Return Me.SignificantOthersField
            End Get
            Set
                ' Example: replacing a two-name list with another list holding the same two names
                ' still raises "SignificantOthers", because the references differ.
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
                ' Replacing the list swaps the whole collection. Nothing is merged with the old
                ' entries.
                If (Object.ReferenceEquals(Me.WebSitesField, value) <> true) Then
                    Me.WebSitesField = value
                    Me.RaisePropertyChanged("WebSites")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Protected, so it is reachable from this class, from subclasses and from Partial
        ''' additions to Contact, but not from outside code. Outside code can only cause a
        ''' notification through a setter.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The handler is copied to a local first, so a subscriber removed between the check
            ' and the call can't lead to invoking Nothing.
            Dim propertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscriber the delegate field is Nothing, so nothing is invoked and the
            ' setter just stores the value.
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run one after another on the setter's thread before the setter returns.
                ' If one throws, the exception leaves the setter, the field keeps its new value
                ' and later handlers are skipped.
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
        
        ''' <summary>
        ''' Plain string, Nothing until set. Nothing here ties it to CompanyName.
        ''' </summary>
        Private JobTitleField As String
        
        ''' <summary>
        ''' Free text. Nothing here checks it against any list of locations.
        ''' </summary>
        Private OfficeLocationField As String
        
        ''' <summary>
        ''' Sent under this exact member name, spelling included. It is not derived from
        ''' CompanyName.
        ''' </summary>
        Private YomiCompanyNameField As String
        
        ''' <summary>
        ''' The handler list for this company only. Contact does not forward these events.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' The element name is the property name, as in Contact.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property CompanyName() As String
            Get
                ' Returns the stored string as is, which may be Nothing.
                Return Me.CompanyNameField
            End Get
            Set
                ' The change check compares references, so equal text in a new string instance
                ' still raises PropertyChanged.
                If (Object.ReferenceEquals(Me.CompanyNameField, value) <> true) Then
                    ' Assigned before the event, so handlers reading CompanyName get the new
                    ' value.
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
                ' For example, a JobTitle read from input and assigned twice produces two separate
                ' string instances, so both assignments raise "JobTitle".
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
                ' Only a different instance triggers the event. Setting the same instance again
                ' stores nothing and raises nothing.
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
                ' Same reference rule as the other string members: equal text in a new instance
                ' still raises.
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
                ' The sender is Me, so one handler attached to several companies can tell from the
                ' sender argument which one changed.
                propertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ContactAddress", [Namespace]:="http://schemas.datacontract.org/2004/07/ExportContacts_ServiceHost")>  _
    Partial Public Class ContactAddress
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Data contract for one address of a contact. A Contact holds these in its Addresses list.
        ''' </summary>
        Private AddressLine1Field As String
        
        ''' <summary>
        ''' Second address line. Like AddressLine1, it is optional text that may stay Nothing.
        ''' </summary>
        Private AddressLine2Field As String
        
        ''' <summary>
        ''' Free text. Nothing here checks it against AddressLine1 or AddressLine2.
        ''' </summary>
        Private BuildingField As String
        
        Private CityField As String
        
        ''' <summary>
        ''' A plain string with no code list or check, so any spelling of a country is accepted.
        ''' </summary>
        Private CountryField As String
        
        Private FloorLevelField As String
        
        ''' <summary>
        ''' Free text. Nothing restricts Kind to a fixed set of values, so an unexpected value goes
        ''' through.
        ''' </summary>
        Private KindField As String
        
        ''' <summary>
        ''' Held as a string, so leading zeros survive: "01234" is sent as "01234", where a numeric
        ''' type would drop the zero.
        ''' </summary>
        Private PostalCodeField As String
        
        ''' <summary>
        ''' Another unchecked string. Pairing with Country is not enforced.
        ''' </summary>
        Private StateField As String
        
        ''' <summary>
        ''' Each address carries its own handler list, separate from the Contact that holds it.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Alphabetical order places AddressLine1, AddressLine2 and Building first on the wire,
        ''' ahead of City.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AddressLine1() As String
            Get
                Return Me.AddressLine1Field
            End Get
            Set
                ' Same reference comparison as in Contact: Nothing replaced by Nothing is silent.
                If (Object.ReferenceEquals(Me.AddressLine1Field, value) <> true) Then
                    Me.AddressLine1Field = value
                    Me.RaisePropertyChanged("AddressLine1")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property AddressLine2() As String
            Get
                Return Me.AddressLine2Field
            End Get
            Set
                If (Object.ReferenceEquals(Me.AddressLine2Field, value) <> true) Then
                    Me.AddressLine2Field = value
                    Me.RaisePropertyChanged("AddressLine2")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Building() As String
            Get
                Return Me.BuildingField
            End Get
            Set
                If (Object.ReferenceEquals(Me.BuildingField, value) <> true) Then
                    Me.BuildingField = value
                    Me.RaisePropertyChanged("Building")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property City() As String
            Get
                Return Me.CityField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CityField, value) <> true) Then
                    ' City is stored exactly as given, including surrounding spaces.
                    Me.CityField = value
                    Me.RaisePropertyChanged("City")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Country() As String
            Get
                Return Me.CountryField
            End Get
            Set
                If (Object.ReferenceEquals(Me.CountryField, value) <> true) Then
                    Me.CountryField = value
                    Me.RaisePropertyChanged("Country")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FloorLevel() As String
            Get
                Return Me.FloorLevelField
            End Get
            Set
                If (Object.ReferenceEquals(Me.FloorLevelField, value) <> true) Then
                    Me.FloorLevelField = value
                    Me.RaisePropertyChanged("FloorLevel")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Kind() As String
            Get
                Return Me.KindField
            End Get
            Set
                ' Literal strings are interned, so Kind = "Home" written twice in code passes one
                ' instance and the second assignment is silent. A string built at run time with
                ' the same text is a new instance and raises "Kind".
                If (Object.ReferenceEquals(Me.KindField, value) <> true) Then
                    Me.KindField = value
                    Me.RaisePropertyChanged("Kind")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property PostalCode() As String
            Get
                Return Me.PostalCodeField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PostalCodeField, value) <> true) Then
                    ' Storing happens before notifying, as in every setter here.
                    Me.PostalCodeField = value
                    Me.RaisePropertyChanged("PostalCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property State() As String
            Get
                Return Me.StateField
            End Get
            Set
                If (Object.ReferenceEquals(Me.StateField, value) <> true) Then
                    Me.StateField = value
                    Me.RaisePropertyChanged("State")
                End If
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Read once into a local, so the check and the call see the same delegate.
            Dim propertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Builds a new PropertyChangedEventArgs for every raise. Nothing is cached between
                ' raises.
                propertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ContactCompleteName", [Namespace]:="http://schemas.datacontract.org/2004/07/ExportContacts_ServiceHost")>  _
    Partial Public Class ContactCompleteName
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Data contract for the parts of a contact's name. A Contact holds one in CompleteName.
        ''' </summary>
        Private FirstNameField As String
        
        ''' <summary>
        ''' Each name part is separate and optional. Nothing here joins them into DisplayName.
        ''' </summary>
        Private LastNameField As String
        
        Private MiddleNameField As String
        
        ''' <summary>
        ''' Free text, sent only under this member's own name.
        ''' </summary>
        Private NickNameField As String
        
        ''' <summary>
        ''' Like Title, no list of allowed values is enforced.
        ''' </summary>
        Private SuffixField As String
        
        Private TitleField As String
        
        ''' <summary>
        ''' Sent under exactly this member name as spelled, like every DataMember without an
        ''' explicit Name.
        ''' </summary>
        Private YoimFirstNameField As String
        
        Private YoimLastNameField As String
        
        ''' <summary>
        ''' Belongs to this name object. A Contact holding it in CompleteName does not hear these
        ''' events.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Alphabetically FirstName comes first on the wire, then LastName, MiddleName, NickName,
        ''' Suffix, Title, YoimFirstName and YoimLastName.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property FirstName() As String
            Get
                Return Me.FirstNameField
            End Get
            Set
                ' A FirstName read twice from a text box gives two instances, so each assignment
                ' raises "FirstName" even when the text is unchanged.
                If (Object.ReferenceEquals(Me.FirstNameField, value) <> true) Then
                    Me.FirstNameField = value
                    Me.RaisePropertyChanged("FirstName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property LastName() As String
            Get
                Return Me.LastNameField
            End Get
            Set
                ' The reference check is the only gate. Empty text replacing Nothing is a change
                ' and raises.
                If (Object.ReferenceEquals(Me.LastNameField, value) <> true) Then
                    Me.LastNameField = value
                    Me.RaisePropertyChanged("LastName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property MiddleName() As String
            Get
                Return Me.MiddleNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.MiddleNameField, value) <> true) Then
                    Me.MiddleNameField = value
                    Me.RaisePropertyChanged("MiddleName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property NickName() As String
            Get
                Return Me.NickNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.NickNameField, value) <> true) Then
                    Me.NickNameField = value
                    Me.RaisePropertyChanged("NickName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Suffix() As String
            Get
                Return Me.SuffixField
            End Get
            Set
                If (Object.ReferenceEquals(Me.SuffixField, value) <> true) Then
                    Me.SuffixField = value
                    Me.RaisePropertyChanged("Suffix")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Title() As String
            Get
                Return Me.TitleField
            End Get
            Set
                If (Object.ReferenceEquals(Me.TitleField, value) <> true) Then
                    Me.TitleField = value
                    Me.RaisePropertyChanged("Title")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property YoimFirstName() As String
            Get
                ' Returns the stored string unchanged.
                Return Me.YoimFirstNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.YoimFirstNameField, value) <> true) Then
                    Me.YoimFirstNameField = value
                    ' This literal must keep the member's exact spelling, or listeners keyed to
                    ' the property name miss the event.
                    Me.RaisePropertyChanged("YoimFirstName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property YoimLastName() As String
            Get
                Return Me.YoimLastNameField
            End Get
            Set
                If (Object.ReferenceEquals(Me.YoimLastNameField, value) <> true) Then
                    Me.YoimLastNameField = value
                    ' Raised after the field is set, so handlers see the new value.
                    Me.RaisePropertyChanged("YoimLastName")
                End If
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' The sender is this ContactCompleteName, not the Contact that holds it.
                propertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ExportData", [Namespace]:="http://schemas.datacontract.org/2004/07/ExportContacts_ServiceHost")>  _
    Partial Public Class ExportData
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Data contract that ends an export: the export's Guid, the chosen format, the e-mail address to send it to and the Outlook import.
        ''' </summary>
        Private ClearOutlookFolderField As Boolean
        
        ''' <summary>
        ''' Booleans start False, so a fresh ExportData requests no format. The flags are
        ''' independent and several can be True at once.
        ''' </summary>
        Private ExportToCSVField As Boolean
        
        Private ExportToQRCodeField As Boolean
        
        Private ExportToVCardField As Boolean
        
        Private ExportToXMLField As Boolean
        
        ''' <summary>
        ''' A value type, so it can never be Nothing and is always written into the message.
        ''' </summary>
        Private GuidField As System.Guid
        
        Private ImportToOutlookField As Boolean
        
        ''' <summary>
        ''' Nothing here ties this to ImportToOutlook or ClearOutlookFolder, so it is sent even when
        ''' both are False.
        ''' </summary>
        Private OutlookFolderNameField As String
        
        ''' <summary>
        ''' No format check. The string is sent exactly as stored, including Nothing.
        ''' </summary>
        Private SendToEMailAddressField As String
        
        ''' <summary>
        ''' Handlers run synchronously inside each setter, as in the contact classes.
        ''' </summary>
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public Event PropertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler Implements Global.System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Alphabetical wire order puts ClearOutlookFolder first and SendToEMailAddress last.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ClearOutlookFolder() As Boolean
            Get
                Return Me.ClearOutlookFolderField
            End Get
            Set
                ' Value types are compared by value with Equals, not by reference. Setting True
                ' when the field is already True is silent, and only an actual flip raises.
                If (Me.ClearOutlookFolderField.Equals(value) <> true) Then
                    Me.ClearOutlookFolderField = value
                    Me.RaisePropertyChanged("ClearOutlookFolder")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ExportToCSV() As Boolean
            Get
                Return Me.ExportToCSVField
            End Get
            Set
                ' Example: False changed to True raises "ExportToCSV". Assigning True again raises
                ' nothing.
                If (Me.ExportToCSVField.Equals(value) <> true) Then
                    Me.ExportToCSVField = value
                    Me.RaisePropertyChanged("ExportToCSV")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ExportToQRCode() As Boolean
            Get
                Return Me.ExportToQRCodeField
            End Get
            Set
                ' Same value rule as the other flags: only a flip of the stored Boolean raises.
                If (Me.ExportToQRCodeField.Equals(value) <> true) Then
                    Me.ExportToQRCodeField = value
                    Me.RaisePropertyChanged("ExportToQRCode")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ExportToVCard() As Boolean
            Get
                Return Me.ExportToVCardField
            End Get
            Set
                If (Me.ExportToVCardField.Equals(value) <> true) Then
                    Me.ExportToVCardField = value
                    Me.RaisePropertyChanged("ExportToVCard")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ExportToXML() As Boolean
            Get
                Return Me.ExportToXMLField
            End Get
            Set
                ' Setting several flags in turn raises one event for each flag that actually
                ' changes.
                If (Me.ExportToXMLField.Equals(value) <> true) Then
                    Me.ExportToXMLField = value
                    Me.RaisePropertyChanged("ExportToXML")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Guid() As System.Guid
            Get
                Return Me.GuidField
            End Get
            Set
                ' Guid.Equals compares the full 128-bit value, so a separately created Guid with
                ' the same value is silent. Strings here behave the opposite way.
                If (Me.GuidField.Equals(value) <> true) Then
                    Me.GuidField = value
                    Me.RaisePropertyChanged("Guid")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property ImportToOutlook() As Boolean
            Get
                Return Me.ImportToOutlookField
            End Get
            Set
                ' Raises only when the flag actually flips. Nothing in this class reacts to the
                ' value itself.
                If (Me.ImportToOutlookField.Equals(value) <> true) Then
                    Me.ImportToOutlookField = value
                    Me.RaisePropertyChanged("ImportToOutlook")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property OutlookFolderName() As String
            Get
                Return Me.OutlookFolderNameField
            End Get
            Set
                ' Back to the reference rule used for strings: equal text in a new instance still
                ' raises.
                If (Object.ReferenceEquals(Me.OutlookFolderNameField, value) <> true) Then
                    Me.OutlookFolderNameField = value
                    Me.RaisePropertyChanged("OutlookFolderName")
                End If
            End Set
        End Property
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property SendToEMailAddress() As String
            Get
                Return Me.SendToEMailAddressField
            End Get
            Set
                ' Any string is accepted here, including an empty one.
                If (Object.ReferenceEquals(Me.SendToEMailAddressField, value) <> true) Then
                    Me.SendToEMailAddressField = value
                    Me.RaisePropertyChanged("SendToEMailAddress")
                End If
            End Set
        End Property
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As Global.System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' The sender is this ExportData. One handler can watch several exports and tell
                ' them apart by the sender.
                propertyChanged(Me, New Global.System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Unlike the classes above, this one is not Partial, so additions must go into this
    ''' declaration. Its event also lacks the Browsable(False) mark.
    ''' </summary>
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
        
        ''' <summary>
        ''' A free-text label. Nothing restricts it to a set of values.
        ''' </summary>
        Private KindField As String
        
        ''' <summary>
        ''' With no Name given, the property name is the member name in the message, so renaming
        ''' EMailAddress breaks the exchange with the service.
        ''' </summary>
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property EMailAddress() As String
            Get
                ' May return Nothing when the member was never set.
                Return Me.EMailAddressField
            End Get
            Set
                ' Compares references, not text. Assigning the same string instance raises
                ' nothing, but an equal string in a new instance still raises PropertyChanged.
                ' Replacing Nothing with Nothing is silent too.
                If (Object.ReferenceEquals(Me.EMailAddressField, value) <> true) Then
                    ' Set before the event, so a handler reading EMailAddress sees the new
                    ' address.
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
                ' Interned literals make repeated assignments of the same literal silent. Text
                ' built at run time raises.
                If (Object.ReferenceEquals(Me.KindField, value) <> true) Then
                    Me.KindField = value
                    ' The literal must match the property name for bindings to pick up the change.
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
                ' The sender is this ContactEMailAddress, not the Contact whose EMailAddresses
                ' list holds it.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    ''' <summary>
    ''' Also not Partial, and its event is not hidden from designer grids, matching
    ''' ContactEMailAddress rather than the other classes.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0"),  _
     System.Runtime.Serialization.DataContractAttribute(Name:="ContactPhoneNumber", [Namespace]:="http://schemas.datacontract.org/2004/07/ExportContacts_ServiceHost")>  _
    Public Class ContactPhoneNumber
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Free-text label, like ContactEMailAddress.Kind. Nothing restricts it.
        ''' </summary>
        Private KindField As String
        
        ''' <summary>
        ''' Held as text, so leading zeros, a plus sign and separators are kept exactly as entered.
        ''' </summary>
        Private PhoneNumberField As String
        
        <System.Runtime.Serialization.DataMemberAttribute()>  _
        Public Property Kind() As String
            Get
                ' Returns the stored label, which may be Nothing.
                Return Me.KindField
            End Get
            Set
                ' Same reference check as in ContactEMailAddress: an equal phone kind in a new
                ' string instance still raises PropertyChanged.
                If (Object.ReferenceEquals(Me.KindField, value) <> true) Then
                    Me.KindField = value
                    ' Raised only after the new Kind is stored.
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
                ' Returns the stored text. No formatting is applied on the way out.
                Return Me.PhoneNumberField
            End Get
            Set
                If (Object.ReferenceEquals(Me.PhoneNumberField, value) <> true) Then
                    ' Assigned before the event, so handlers reading PhoneNumber see the new
                    ' number.
                    Me.PhoneNumberField = value
                    Me.RaisePropertyChanged("PhoneNumber")
                End If
            End Set
        End Property
        
        ''' <summary>
        ''' Without Browsable(False), this event shows in designer property grids, unlike the hidden
        ''' events in the other classes.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Copied to a local for the same reason as in ContactEMailAddress, so an unsubscribe
            ' between check and call cannot cause a null call.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run on the setter's thread, in the order they subscribed.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
End Namespace
