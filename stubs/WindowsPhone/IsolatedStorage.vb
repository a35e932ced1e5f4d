' Stand-in for the Windows Phone SDK: the app's settings, kept in a JSON file so that they outlive
' a restart of the app.

Namespace System.IO.IsolatedStorage
    Public Class IsolatedStorageSettings
        Public Shared Property FilePath As String = "settings.json"

        Private Shared _ApplicationSettings As IsolatedStorageSettings

        Private ReadOnly _File As String
        Private ReadOnly _Values As New Dictionary(Of String, Object)

        ''' <summary>
        ''' The settings of the file at FilePath, read when that path is first used.
        ''' </summary>
        Public Shared ReadOnly Property ApplicationSettings As IsolatedStorageSettings
            Get
                If _ApplicationSettings Is Nothing OrElse _ApplicationSettings._File <> FilePath Then
                    _ApplicationSettings = New IsolatedStorageSettings(FilePath)
                End If
                Return _ApplicationSettings
            End Get
        End Property

        Private Sub New(strFilePath As String)
            _File = strFilePath
            If Not File.Exists(strFilePath) Then Exit Sub
            For Each kvpValue In JsonSerializer.Deserialize(Of Dictionary(Of String, JsonElement))(File.ReadAllText(strFilePath))
                If kvpValue.Value.ValueKind = JsonValueKind.String Then
                    _Values(kvpValue.Key) = kvpValue.Value.GetString()
                Else
                    ' Non-string values reload only as Booleans, so a stored number makes
                    ' GetBoolean throw; the Windows Phone class keeps values of any serializable
                    ' type.
                    _Values(kvpValue.Key) = kvpValue.Value.GetBoolean()
                End If
            Next
        End Sub

        Public Function TryGetValue(Of T)(key As String, ByRef value As T) As Boolean
            If Not _Values.ContainsKey(key) OrElse Not TypeOf _Values(key) Is T Then Return False
            value = CType(_Values(key), T)
            Return True
        End Function

        Public Sub Add(key As String, value As Object)
            _Values.Add(key, value)
            ' Each Add, and each set through Item, writes the whole file at once, unlike the
            ' Windows Phone class, where Save is public and the file is written only on Save or
            ' when the app closes.
            Save()
        End Sub

        Default Public Property Item(key As String) As Object
            Get
                Return _Values(key)
            End Get
            Set(value As Object)
                _Values(key) = value
                Save()
            End Set
        End Property

        Private Sub Save()
            File.WriteAllText(_File, JsonSerializer.Serialize(_Values))
        End Sub
    End Class
End Namespace
