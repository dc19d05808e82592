Module PathResolver

    Friend Enum ResolveMode
        [Default] = 0
    End Enum

    ''' <summary>
    ''' The expanded full path of an existing file, else Nothing.
    ''' </summary>
    Friend Function Resolve(ByVal path As String, ByVal mode As ResolveMode) As String
        path = Environment.ExpandEnvironmentVariables(path)
        If IO.File.Exists(path) Then Return IO.Path.GetFullPath(path)
        Return Nothing
    End Function

End Module
