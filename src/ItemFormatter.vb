Option Compare Text

Imports System.Text.RegularExpressions

Module ItemFormatter

    Friend Enum ItemFormatStyle
        None = 0
        Texto = 1
        Dialog = 2
        Markup = 3
    End Enum

    ''' <summary>
    ''' Translates text through the loaded language and puts options into it with String.Format
    ''' when they are given. Markup also loses its tags.
    ''' </summary>
    Friend Function Format(ByVal text As String, ByVal style As ItemFormatStyle, ByVal options As String, ByVal index As Integer) As String
        If text = Nothing Then Return text
        Dim translated As String = Nothing
        If RemoteDesktopPlus._RemoteDesktopPlus.Language.TryGetValue(text, translated) Then
            text = translated
        End If
        If options <> Nothing Then
            text = String.Format(text, options)
        End If
        If style = ItemFormatStyle.Markup Then
            text = Regex.Replace(text, "<[^>]*>", String.Empty)
        End If
        Return text
    End Function

    Friend Function IsMatch(ByVal value As String, ByVal pattern As String, ByVal ignoreCase As Boolean) As Boolean
        Return Regex.IsMatch(If(value, String.Empty), pattern, If(ignoreCase, RegexOptions.IgnoreCase, RegexOptions.None))
    End Function

End Module
