' EltaLio.Core.Languages: the product's string service, written from this project's callers.
' The English texts are the neutral resources in Strings.resx.
Public Class LanguageService

    Private Shared ReadOnly mResources As New ResourceManager("EltaLio.Core.Languages.Strings", GetType(LanguageService).Assembly)

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Puts the calling thread into the user's culture, for formatting and for the strings.
    ''' </summary>
    Public Sub SetLocaleNow()
        Dim userCulture As CultureInfo = CultureInfo.CurrentCulture
        Thread.CurrentThread.CurrentCulture = userCulture
        Thread.CurrentThread.CurrentUICulture = userCulture
    End Sub

    ''' <summary>
    ''' The key's text in the thread's UI culture; English when that culture has none.
    ''' </summary>
    Public Function GetString(ByVal key As String) As String
        Return mResources.GetString(key)
    End Function

End Class
