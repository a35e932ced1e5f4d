' Stand-in for the export web service: the formats it writes the exported contacts in.

Public Module ContactFormats

    ''' <summary>
    ''' The data members of a contract class in their order.
    ''' </summary>
    Private Function Members(typContract As Type) As IEnumerable(Of PropertyInfo)
        Return typContract.GetProperties().Where(Function(p) p.GetCustomAttribute(Of DataMemberAttribute)() IsNot Nothing)
    End Function

    ''' <summary>
    ''' A value as one CSV field: lists joined with "; ", the parts of a contract class with ", ".
    ''' </summary>
    Private Function Text(objValue As Object) As String
        If objValue Is Nothing Then Return ""
        If TypeOf objValue Is String Then Return CStr(objValue)
        If TypeOf objValue Is Date Then Return CDate(objValue).ToString("yyyy-MM-dd")
        If TypeOf objValue Is IEnumerable Then Return String.Join("; ", CType(objValue, IEnumerable).Cast(Of Object)().Select(Function(i) Text(i)))
        Return String.Join(", ", Members(objValue.GetType()).Select(Function(p) Text(p.GetValue(objValue))).Where(Function(s) s <> ""))
    End Function

    Private Function Quoted(strField As String) As String
        If strField.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return strField
        Return """" & strField.Replace("""", """""") & """"
    End Function

    ''' <summary>
    ''' A header row with every member of Contact, then a row a contact.
    ''' </summary>
    Public Function Csv(lstContacts As List(Of Contact)) As String
        Dim lstMembers = Members(GetType(Contact)).ToList()
        Dim stbCsv As New StringBuilder(String.Join(",", lstMembers.Select(Function(p) p.Name)) & vbCrLf)
        For Each objContact In lstContacts
            stbCsv.Append(String.Join(",", lstMembers.Select(Function(p) Quoted(Text(p.GetValue(objContact))))) & vbCrLf)
        Next
        Return stbCsv.ToString()
    End Function

    Public Function Xml(lstContacts As List(Of Contact)) As Byte()
        Using stmXml As New MemoryStream()
            Call New DataContractSerializer(GetType(List(Of Contact))).WriteObject(stmXml, lstContacts)
            Return stmXml.ToArray()
        End Using
    End Function

    Private Function Escaped(strValue As String) As String
        Return If(strValue, "").Replace("\", "\\").Replace(",", "\,").Replace(";", "\;").Replace(vbCrLf, "\n").Replace(vbLf, "\n")
    End Function

    ''' <summary>
    ''' One vCard 3.0, its lines folded at 75 characters.
    ''' </summary>
    Public Function VCard(objContact As Contact, bolWithPhoto As Boolean) As String
        Dim lstLines As New List(Of String) From {"BEGIN:VCARD", "VERSION:3.0", "FN:" & Escaped(objContact.DisplayName)}
        Dim objName = objContact.CompleteName
        If objName IsNot Nothing Then
            lstLines.Add("N:" & String.Join(";", {objName.LastName, objName.FirstName, objName.MiddleName, objName.Title, objName.Suffix}.Select(AddressOf Escaped)))
            If Not String.IsNullOrEmpty(objName.NickName) Then lstLines.Add("NICKNAME:" & Escaped(objName.NickName))
        End If
        For Each objAddress In If(objContact.Addresses, New List(Of ContactAddress))
            lstLines.Add("ADR;TYPE=" & objAddress.Kind & ":;" & String.Join(";", {objAddress.Building, objAddress.AddressLine1 & " " & objAddress.AddressLine2, objAddress.City, objAddress.State, objAddress.PostalCode, objAddress.Country}.Select(Function(s) Escaped(Trim(s)))))
        Next
        For Each datBirthday In If(objContact.Birthdays, New List(Of Date))
            lstLines.Add("BDAY:" & datBirthday.ToString("yyyy-MM-dd"))
        Next
        For Each objCompany In If(objContact.Companies, New List(Of ContactCompany))
            lstLines.Add("ORG:" & Escaped(objCompany.CompanyName))
            If Not String.IsNullOrEmpty(objCompany.JobTitle) Then lstLines.Add("TITLE:" & Escaped(objCompany.JobTitle))
        Next
        For Each objEMail In If(objContact.EMailAddresses, New List(Of ContactEMailAddress))
            lstLines.Add("EMAIL;TYPE=INTERNET," & objEMail.Kind & ":" & objEMail.EMailAddress)
        Next
        For Each objPhone In If(objContact.PhoneNumbers, New List(Of ContactPhoneNumber))
            lstLines.Add("TEL;TYPE=" & objPhone.Kind & ":" & objPhone.PhoneNumber)
        Next
        For Each strWebSite In If(objContact.WebSites, New List(Of String))
            lstLines.Add("URL:" & strWebSite)
        Next
        Dim lstNotes = If(objContact.Notes, New List(Of String)).Concat(
            If(objContact.Childrens, New List(Of String)).Select(Function(s) "Child: " & s)).Concat(
            If(objContact.SignificantOthers, New List(Of String)).Select(Function(s) "Significant other: " & s))
        If lstNotes.Any() Then lstLines.Add("NOTE:" & Escaped(String.Join(vbLf, lstNotes)))
        If bolWithPhoto AndAlso Not String.IsNullOrEmpty(objContact.Photo) Then lstLines.Add("PHOTO;ENCODING=b:" & objContact.Photo)
        lstLines.Add("END:VCARD")

        Dim stbVCard As New StringBuilder()
        For Each strLine In lstLines
            stbVCard.Append(strLine.Substring(0, Math.Min(75, strLine.Length)))
            For intIndex = 75 To strLine.Length - 1 Step 74
                stbVCard.Append(vbCrLf & " " & strLine.Substring(intIndex, Math.Min(74, strLine.Length - intIndex)))
            Next
            stbVCard.Append(vbCrLf)
        Next
        Return stbVCard.ToString()
    End Function

    ''' <summary>
    ''' A PNG with the contact's vCard, without its photo, as QR code.
    ''' </summary>
    Public Function QRCode(objContact As Contact) As Byte()
        Return PngByteQRCodeHelper.GetQRCode(VCard(objContact, False), QRCodeGenerator.ECCLevel.M, 5)
    End Function

End Module
