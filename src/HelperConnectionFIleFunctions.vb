Module HelperConnectionFIleFunctions

    ''' <summary>
    ''' True for the path of an existing connection (.rdp) file.
    ''' </summary>
    Friend Function IsConnectionFile(ByVal line As String) As Boolean
        Return line.EndsWith(".rdp", StringComparison.OrdinalIgnoreCase) AndAlso IO.File.Exists(line)
    End Function

End Module
