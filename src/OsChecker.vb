Module OsChecker

    ''' <summary>
    ''' Waits the given seconds while the program's events go on.
    ''' </summary>
    Friend Sub Pause(ByVal seconds As Double)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do
            Application.DoEvents()
        Loop While watch.Elapsed.TotalSeconds < seconds
    End Sub

    ''' <summary>
    ''' True on Windows 6 and later.
    ''' </summary>
    Friend Function IsSupported() As Boolean
        Return Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 6
    End Function

End Module
