Imports RemoteDesktopPlus._RemoteDesktopPlus

Public Class CommandLineTests

    Public Sub New()
        ResetProgram()
    End Sub

    <Fact>
    Public Sub StartAppliesWholeArgumentSwitchesToTheMainWindow()
        My.Forms.MainForm.Profile.StartHidden = False
        Dim checkedBoxes As String = Nothing
        ' The handler reads the controls when the main window first shows, then closes it so Main
        ' returns. The three booleans and the index are joined into one string.
        AddHandler My.Forms.MainForm.Shown, Sub(sender, e)
                                                With My.Forms.MainForm
                                                    checkedBoxes = .ReconnectCheckBox.Checked & .SpanCheckBox.Checked & .ConsoleCheckBox.Checked & .ResolutionComboBox.SelectedIndex
                                                    .Close()
                                                End With
                                            End Sub
        ' All switches come as one argument. The expected string means the reconnect, span and
        ' console boxes are checked and the resolution box is at index 2.
        Main({"-425367513-425373006-425365573-425373006-425365661-425373006-425367493"})
        Assert.Equal("TrueTrueTrue2", checkedBoxes)
    End Sub

    <Fact>
    Public Sub ArgumentFileLinesAreParsedAgainBetweenTheLogMarkers()
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Dim connectionFile As String = IO.Path.Combine(folder, "office.rdp")
        IO.File.WriteAllText(connectionFile, String.Empty)
        ' The argument file holds a switch line, an empty line and the connection file's full
        ' path. The file's own name is relative and is resolved against the current directory set
        ' on the next line.
        IO.File.WriteAllLines(IO.Path.Combine(folder, "-425377494args.txt"), {"-425367513-425373006-425365573", "", connectionFile})
        Environment.CurrentDirectory = folder

        LoadArgumentFile("-425377494args.txt", False)
        ' After the file is loaded, ApplyArgument with Nothing applies what the file supplied
        ' rather than a single switch.
        ApplyArgument(Nothing, False)

        With My.Forms.MainForm
            Assert.True(.ReconnectCheckBox.Checked)
            Assert.True(.SpanCheckBox.Checked)
            ' Only the existing .rdp path ends up as a connection file.
            Assert.Equal({connectionFile}, .Profile.ConnectionFiles)
            ' The log begins with the argument file's name, followed by the pieces recorded while
            ' its lines were parsed.
            Assert.Equal("-425377494args.txt-425377127-425363512-425367513-425377127-425365573-425377127-425363472", .Profile.ArgumentLog.ToString())
        End With
    End Sub

    ''' <summary>
    ''' Rows with dismiss False must exit with no key press within RunProgram's 60-second wait;
    ''' otherwise the result would be -1. With dismiss True, Enter answers the first window the
    ''' child shows, so that window's exit code is returned.
    ''' </summary>
    <Theory>
    <InlineData("-425366298-425373006-999", False, 87)>
    <InlineData("-425366298-425373006-425367176-425373909", False, 87)>
    <InlineData("'a""b'", True, 87)>
    <InlineData("-425377494missing.txt", True, 2)>
    <InlineData("-425376967", True, 0)>
    Public Sub StartEndsWithTheExitCodeOfItsAlert(ByVal arguments As String, ByVal dismiss As Boolean, ByVal exitCode As Integer)
        ' Unknown switch, missing value, unbalanced quotes, missing argument file, and the usage
        ' window.
        Assert.Equal(exitCode, RunProgram(arguments, dismiss))
    End Sub

    <Fact>
    Public Sub UriOfTheOwnSchemeIsReadAsUriArguments()
        ' An empty query gives no argument and the program keeps running; another scheme is an
        ' unknown switch.
        Assert.Equal(-1, RunProgram("remotedesktopplus:?", False, 5))
        ' Here Enter closes the unknown-switch alert, so the child can exit with 87.
        Assert.Equal(87, RunProgram("elsewhere:?", True))
        LoadArgumentFile("-425367513", True)
        ' Each rewrite of a URI argument builds on the one before. The prefix is taken off as one
        ' character; the stand-in's prefix is its digits, so only the sign goes.
        LoadArgumentFile("-425377494a-425365438", True)
        ' Two calls give two Arguments entries, and both begin with the same leading text.
        Assert.Equal({"-425375864-425367513", "-425375864-425365377-425365423425377494a-425365438"}, My.Forms.MainForm.Profile.Arguments)
    End Sub

    <Fact>
    Public Sub StartOptionsThatExcludeEachOtherAreConflicts()
        ' Several start options joined in one argument give exit code 87 without any window being
        ' dismissed.
        Assert.Equal(87, RunProgram("-425366298-425373006-425366512-425373006-425366518", False))
        ' A single start option is no conflict: the program keeps running.
        Assert.Equal(-1, RunProgram("-425366298", False, 5))
    End Sub

    <Fact>
    Public Sub OneSwitchIsAppliedOnlyWhenTheProcessCommandLineHasIt()
        ' ApplyArgument applies a switch only when the process's own command line has it. The test
        ' runner's command line lacks it, so HasArgument is False and the box stays unchecked.
        ApplyArgument("-425367513", False)
        Assert.False(HasArgument("-425367513", True))
        Assert.False(My.Forms.MainForm.ReconnectCheckBox.Checked)
    End Sub

    <Theory>
    <InlineData("200", 200, 65535, True)>
    <InlineData("65535", 200, 65535, True)>
    <InlineData("65536", 200, 65535, False)>
    <InlineData("199.6", 200, 65535, True)>
    <InlineData("wide", 200, 65535, False)>
    Public Sub IntegerRangeIsInclusiveAndRoundsDecimals(ByVal value As String, ByVal minVal As Integer, ByVal maxVal As Integer, ByVal expected As Boolean)
        ' Both bounds are inclusive. 199.6 rounds to 200 and passes, 65536 is one past the
        ' maximum, and text that is not a number fails.
        Assert.Equal(expected, IsIntegerInRange(value, minVal, maxVal))
    End Sub

    <Theory>
    <InlineData("-425363697", -425363697, 0, True)>
    <InlineData("-425363697", 0, 100, False)>
    <InlineData("50", 1, 100, False)>
    Public Sub FormattedIntegerMustMatchTheFormatAndTheRange(ByVal value As String, ByVal minVal As Integer, ByVal maxVal As Integer, ByVal expected As Boolean)
        ' The same value passes with bounds that enclose it and fails with 0 to 100. 50 inside 1
        ' to 100 still fails, so the format is checked apart from the range.
        Assert.Equal(expected, IsFormattedIntegerInRange(value, minVal, maxVal))
    End Sub

    <Fact>
    Public Sub ExpandPathWritesTheExpandedPathBack()
        Environment.SetEnvironmentVariable("RDP_TEST_FOLDER", "profiles")
        Dim path As String = "-425363958/%RDP_TEST_FOLDER%"
        ' path is passed ByRef. The leading part becomes Application.StartupPath and
        ' %RDP_TEST_FOLDER% becomes its value, both written back into the variable.
        ExpandPath(path)
        Assert.Equal(Application.StartupPath & "/profiles", path)
    End Sub

    <Fact>
    Public Sub NotifierKeepsErrorsAndLogsLinesWhenLoggingIsOn()
        Dim logFile As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        With My.Forms.MainForm.Profile
            ' The two-argument Show goes to Messages even with logging off. The Information notice
            ' sent before logging is enabled reaches neither log.
            Notifier.Show("-425364697", "x")
            Notifier.Show(Notifier.NoticeLevel.Information, "before logging", Nothing)
            .LoggingEnabled = True
            .LogFilePath = logFile
            Notifier.Show(Notifier.NoticeLevel.Information, "read", Nothing)
            ' Debug notices are logged only once VerboseLogging is on, so quiet is absent and
            ' verbose appears.
            Notifier.Show(Notifier.NoticeLevel.Debug, "quiet", Nothing)
            .VerboseLogging = True
            Notifier.Show(Notifier.NoticeLevel.Debug, "verbose", Nothing)

            Assert.Equal({"-425364697"}, .Messages)
            Assert.Equal({"read", "verbose"}, .RegistryLog)
            ' The file at LogFilePath receives the same lines as RegistryLog.
            Assert.Equal({"read", "verbose"}, IO.File.ReadAllLines(logFile))
        End With
    End Sub

End Class
