Imports RemoteDesktopPlus._RemoteDesktopPlus

Public Class ConnectTests

    Public Sub New()
        ResetProgram()
    End Sub

    ''' <summary>
    ''' The client process whose command line has the given argument, found through /proc.
    ''' </summary>
    Private Shared Function FindClient(ByVal argument As String) As Process
        ' Each folder under /proc with a numeric name is a process, and the test's own process is
        ' skipped.
        For Each folder As String In IO.Directory.GetDirectories("/proc")
            Dim id As Integer
            If Integer.TryParse(IO.Path.GetFileName(folder), id) AndAlso id <> Process.GetCurrentProcess().Id Then
                Try
                    ' cmdline holds NUL-separated arguments, and a match needs both the client
                    ' path and the argument as whole entries. A process that ends between listing
                    ' and reading makes the read throw IOException, and its folder is skipped.
                    Dim commandLine() As String = IO.File.ReadAllText(folder & "/cmdline").Split(ControlChars.NullChar)
                    If Array.IndexOf(commandLine, ClientPath) >= 0 AndAlso Array.IndexOf(commandLine, argument) >= 0 Then Return Process.GetProcessById(id)
                Catch ex As IO.IOException
                End Try
            End If
        Next
        ' Nothing is returned when no client matches yet, so the caller tries again on the next
        ' tick.
        Return Nothing
    End Function

    ''' <summary>
    ''' Runs connect; while the wait dialog's Cancel shows, onWaiting runs, and after 30 seconds
    ''' Cancel is clicked whatever happened.
    ''' </summary>
    Private Shared Sub ConnectAndWatch(ByVal connect As Action, ByVal onWaiting As Action)
        Dim started As Date = Now
        ' Tick events arrive only while the UI thread pumps messages during connect. Disposing the
        ' timer at End Using stops further checks once connect returns.
        Using watcher As New Timer With {.Interval = 200}
            AddHandler watcher.Tick, Sub(sender, e)
                                         If My.Forms.WaitDialog.Visible AndAlso My.Forms.WaitDialog.CancelButton2.Visible Then
                                             If onWaiting IsNot Nothing Then onWaiting()
                                             ' started is compared with Now on each tick that sees
                                             ' Cancel, so a client that never appears cannot block
                                             ' the test for long.
                                             If Now > started.AddSeconds(30) Then My.Forms.WaitDialog.CancelButton2.PerformClick()
                                         End If
                                     End Sub
            watcher.Start()
            connect()
        End Using
    End Sub

    <Theory>
    <InlineData("office.rdp", "server.example")>
    <InlineData("", "server.example")>
    Public Sub ConnectStartsTheClientWithTheFileElseTheServerAndCancelEndsIt(ByVal file As String, ByVal server As String)
        With My.Forms.MainForm
            .ExecutableTextBox.Text = ClientPath
            .FileTextBox.Text = file
            .ServerTextBox.Text = server
        End With
        Dim client As Process = Nothing
        ConnectAndWatch(AddressOf My.Forms.MainForm.Connect,
                        Sub()
                            ' The client is looked up by the file when one is given, otherwise by
                            ' the server.
                            client = FindClient(If(file <> "", file, server))
                            ' Cancel is clicked as soon as the client is found. The asserts then
                            ' require that cancelling ended that process within 10 seconds and
                            ' that the monitor no longer reports it ready.
                            If client IsNot Nothing Then My.Forms.WaitDialog.CancelButton2.PerformClick()
                        End Sub)

        Assert.NotNull(client)
        Assert.True(ConnectionCancelled)
        Assert.True(client.WaitForExit(10000))
        Assert.False(ConnectionMonitor.IsClientReady())
    End Sub

    <Fact>
    Public Sub ConnectModeOnConnectsOnceShownAndAClientThatEndsClosesTheWaitDialog()
        Dim waited As Boolean
        AddHandler My.Forms.WaitDialog.Shown, Sub(sender, e) waited = True
        With My.Forms.MainForm
            ' /bin/true exits at once, so the wait dialog has to close because the client ended,
            ' not through Cancel.
            .ExecutableTextBox.Text = "/bin/true"
            .ServerTextBox.Text = "server.example"
            .SetConnectMode(DriveMode.On)
            ' With connect mode On, Main connects when the main window shows. This handler then
            ' closes the main window so that Main returns.
            AddHandler .Shown, Sub(sender, e) My.Forms.MainForm.Close()
        End With
        ' With no onWaiting action, only the 30-second Cancel could end the wait, and
        ' ConnectionCancelled being False rules that out.
        ConnectAndWatch(Sub() Main({}), Nothing)
        Assert.True(waited)
        Assert.False(ConnectionCancelled)
        Assert.False(My.Forms.WaitDialog.Visible)
    End Sub

End Class
