Imports RemoteDesktopPlus._RemoteDesktopPlus

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module TestSupport

    Friend ReadOnly ClientPath As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "client", "bin", "Debug", "net48", "Client.exe"))

    ''' <summary>
    ''' A new main window and profile, no saved settings, and hidden alerts.
    ''' </summary>
    Friend Sub ResetProgram()
        My.Forms.MainForm = Nothing
        ResetSettings()
        My.Forms.MainForm.Profile.StartHidden = True
    End Sub

    Friend Function Xdotool(ByVal arguments As String) As String
        Using tool As Process = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output As String = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return output
        End Using
    End Function

    Friend Function VisibleProgramWindows() As List(Of String)
        Return New List(Of String)(Xdotool("search --onlyvisible --name ^App$").Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries))
    End Function

    ''' <summary>
    ''' Presses Enter in the first window of the program that shows and is not in the given list.
    ''' </summary>
    Friend Sub PressEnterInNewWindow(ByVal known As List(Of String), ByVal stopWaiting As Func(Of Boolean))
        Dim deadline As Date = Now.AddSeconds(30)
        Do Until stopWaiting() OrElse Now > deadline
            Dim shown As String = VisibleProgramWindows().Find(Function(window) Not known.Contains(window))
            If shown IsNot Nothing Then
                Threading.Thread.Sleep(300)
                Xdotool("windowfocus --sync " & shown)
                Xdotool("key Return")
                Return
            End If
            Threading.Thread.Sleep(200)
        Loop
    End Sub

    ''' <summary>
    ''' Runs the built program; with dismiss, Enter answers the first window it shows. Returns its
    ''' exit code, or -1 when it still runs after waitSeconds.
    ''' </summary>
    Friend Function RunProgram(ByVal arguments As String, ByVal dismiss As Boolean, Optional ByVal waitSeconds As Integer = 60) As Integer
        Dim known As List(Of String) = VisibleProgramWindows()
        Dim start As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "App.exe") & """ " & arguments) With {.UseShellExecute = False, .WorkingDirectory = IO.Path.GetTempPath()}
        Using child As Process = Process.Start(start)
            If dismiss Then PressEnterInNewWindow(known, Function() child.HasExited)
            If Not child.WaitForExit(waitSeconds * 1000) Then
                child.Kill()
                Return -1
            End If
            Return child.ExitCode
        End Using
    End Function

End Module
