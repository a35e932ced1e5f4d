''' <summary>
''' The class the phone starts. Its resources hold the LanguageHelper that the pages switch the
''' language with.
''' </summary>
Public Class App
    Inherits Application

    Public Sub New()
        Resources.Add("LanguageHelperResource", New LanguageHelper())
    End Sub

End Class
