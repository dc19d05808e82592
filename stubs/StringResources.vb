' Stand-in for the program's hidden strings, which are not part of this source. GetString returns
' the id's own digits and nothing else: no text is decoded or made up here.
Friend Module StringResources

    Friend Function GetString(ByVal id As Integer) As String
        Return id.ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

End Module
