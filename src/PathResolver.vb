Module PathResolver

    Friend Enum ResolveMode
        [Default] = 0
    End Enum

    ''' <summary>
    ''' The expanded full path of an existing file, else Nothing.
    ''' </summary>
    Friend Function Resolve(ByVal path As String, ByVal mode As ResolveMode) As String
        path = Environment.ExpandEnvironmentVariables(path)
        If FileUtils.ResolveFilePath(path) = FileUtils.PathCheckResult.Exists Then Return path
        Return Nothing
    End Function

End Module
