' Stand-in for the Windows Phone SDK: the phone's contacts, read from a JSON file (an array of
' contacts with the members below; Picture holds the photo's bytes in Base64).

Namespace Microsoft.Phone.UserData
    Public Enum FilterKind
        ''' <summary>
        ''' Only None exists here; the SDK's FilterKind also has DisplayName, EmailAddress,
        ''' PhoneNumber and PinnedToStart.
        ''' </summary>
        None
    End Enum

    Public Class ContactsSearchEventArgs
        Inherits EventArgs

        Public Property Results As IEnumerable(Of Contact)
    End Class

    Public Class Contacts
        Public Shared Property FilePath As String = "contacts.json"

        Public Event SearchCompleted As EventHandler(Of ContactsSearchEventArgs)

        ''' <summary>
        ''' Raises SearchCompleted with every contact of the phone; filters are not offered here.
        ''' </summary>
        Public Sub SearchAsync(filter As String, filterKind As FilterKind, state As Object)
            ' The event is raised synchronously before SearchAsync returns, and state is dropped,
            ' whereas the SDK raises it later and hands state back in the event arguments.
            RaiseEvent SearchCompleted(Me, New ContactsSearchEventArgs With {.Results = Load()})
        End Sub

        Friend Shared Function Load() As List(Of Contact)
            If Not File.Exists(FilePath) Then Return New List(Of Contact)
            Return JsonSerializer.Deserialize(Of List(Of Contact))(File.ReadAllText(FilePath))
        End Function
    End Class

    Public Class Contact
        Public Property DisplayName As String
        Public Property CompleteName As CompleteName
        Public Property Addresses As List(Of ContactAddress)
        Public Property Birthdays As List(Of Date)
        Public Property Children As List(Of String)
        Public Property Companies As List(Of ContactCompanyInformation)
        Public Property EmailAddresses As List(Of ContactEmailAddress)
        Public Property Notes As List(Of String)
        Public Property PhoneNumbers As List(Of ContactPhoneNumber)
        Public Property SignificantOthers As List(Of String)
        Public Property Websites As List(Of String)
        ''' <summary>
        ''' Picture exists only in this stub; the SDK's Contact gives the photo only through
        ''' GetPicture.
        ''' </summary>
        Public Property Picture As String

        Public Function GetPicture() As Stream
            If String.IsNullOrEmpty(Picture) Then Return Nothing
            Return New MemoryStream(Convert.FromBase64String(Picture))
        End Function
    End Class

    Public Class CompleteName
        Public Property FirstName As String
        Public Property LastName As String
        Public Property MiddleName As String
        Public Property Nickname As String
        Public Property Suffix As String
        Public Property Title As String
        Public Property YomiFirstName As String
        Public Property YomiLastName As String
    End Class

    Public Class ContactAddress
        Public Property Kind As String
        Public Property PhysicalAddress As CivicAddress
    End Class

    Public Class CivicAddress
        Public Property AddressLine1 As String
        Public Property AddressLine2 As String
        Public Property Building As String
        Public Property City As String
        Public Property CountryRegion As String
        Public Property FloorLevel As String
        Public Property PostalCode As String
        Public Property StateProvince As String
    End Class

    Public Class ContactCompanyInformation
        Public Property CompanyName As String
        Public Property JobTitle As String
        Public Property OfficeLocation As String
        Public Property YomiCompanyName As String
    End Class

    Public Class ContactEmailAddress
        Public Property Kind As String
        Public Property EmailAddress As String
    End Class

    Public Class ContactPhoneNumber
        Public Property Kind As String
        Public Property PhoneNumber As String
    End Class
End Namespace
