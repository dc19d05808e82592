Module TextDecoder

    ''' <summary>
    ''' Decodes the percent escapes of a switch value.
    ''' </summary>
    Friend Function Decode(ByVal text As String) As String
        Return Uri.UnescapeDataString(text)
    End Function

End Module
