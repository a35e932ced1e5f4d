''' <summary>
''' Switches the language of the texts in My.Resources.LanguageTexts.
''' </summary>
Public Class LanguageHelper

    ''' <summary>
    ''' Language is a culture name such as "de" or "en".
    ''' </summary>
    Public Sub RefreshResource(ByVal Language As String)
        My.Resources.LanguageTexts.Culture = New Globalization.CultureInfo(Language)
    End Sub

End Class
