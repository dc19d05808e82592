' Turns command-line arguments into settings on the main form and its Profile, in two stages.
' LoadArgumentFile splits a raw argument string (optionally an escaped URI), expands argument
' files and named profiles by recursive calls, and queues each surviving argument in
' Profile.Arguments. ApplyArgument later walks that queue, or a single argument confirmed by
' HasArgument, and maps each switch to form controls, Profile fields or shared _RemoteDesktopPlus
' state. After the walk it cross-checks the combined settings for clashes and shows pending
' messages together in one alert. The remaining functions validate numeric values, read install
' values from the registry and expand paths for the switch handlers.
Option Compare Text

Imports System.Text.RegularExpressions
Imports RemoteDesktopPlus

''' <summary>
''' Option Compare Text makes =, &lt;&gt; and Like on strings in this module case-insensitive, so
''' switch names match regardless of letter case; String methods such as StartsWith and EndsWith are
''' not affected by that option and stay case-sensitive unless told otherwise.
''' </summary>
Friend Module CommandLineProcessor

    ''' <summary>
    ''' Applies one argument, or the whole queued list when value is Nothing or empty. In the
    ''' single-value case the value is used only if HasArgument finds it on the process command
    ''' line; switchWasFound lets HasArgument also accept a token that merely starts with value.
    ''' Each argument is parsed by one regex into a switch group and a setting group, and the first
    ''' matching Case of the Select Case True decides its effect, so the order of the Cases matters
    ''' wherever their conditions overlap.
    ''' </summary>
    Friend Sub ApplyArgument(ByVal value As String, ByVal switchWasFound As Boolean)
        Dim arguments As New List(Of String)

        If value = Nothing Then
            ' The queued list itself is iterated, not a copy, so arguments appear in the order
            ' LoadArgumentFile added them, including those from nested files and profiles.
            arguments = My.Forms.MainForm.Profile.Arguments
        Else
            If HasArgument(value, switchWasFound) Then
                arguments.Add(value)
            Else
                Exit Sub
            End If
        End If

        With My.Forms.MainForm
            ' LoadArgumentFile uses the same pattern and group names, so a switch parses
            ' identically in both stages.
            Dim pattern As String = StringResources.GetString(-425367070)
            For Each arg As String In arguments
                Dim m As Match = Regex.Match(arg, pattern, RegexOptions.IgnoreCase)
                Dim CurSwitch As String = m.Groups(StringResources.GetString(-425373569)).Value
                Dim setting As String = m.Groups(StringResources.GetString(-425367242)).Value

                ' A switch that ends with the string HasArgument splits names from values on, but
                ' carries no value, is reported and skipped; without this it would reach the Cases
                ' below with an empty setting and take their no-value branches.
                If setting = Nothing AndAlso arg.EndsWith(StringResources.GetString(-425373909)) Then
                    Notifier.Show(StringResources.GetString(-425367262), CurSwitch)
                Else
                    Select Case True
                        ' This Exit Sub leaves ApplyArgument entirely: later arguments are not
                        ' applied, and none of the cross-checks or the message alert after the
                        ' loop run.
                        Case arg.ToLower.StartsWith(StringResources.GetString(-425376976))
                            .Profile.SkipArguments = True
                            Exit Sub

                        Case CurSwitch = StringResources.GetString(-425367176)
                            ' Given a setting, this switch fills ServerTextBox; given none, it
                            ' only forces connect mode On.
                            If setting <> Nothing Then
                                .ServerTextBox.Text = setting
                            Else
                                .SetConnectMode(_RemoteDesktopPlus.DriveMode.On)
                            End If

                        Case CurSwitch = StringResources.GetString(-425367181)
                            If setting <> Nothing Then
                                ' Environment variables in the value are expanded before it
                                ' reaches ExecutableTextBox, whereas the next switch stores its
                                ' value in FileTextBox verbatim.
                                .ExecutableTextBox.Text = Environment.ExpandEnvironmentVariables(setting)
                            End If

                        Case CurSwitch = StringResources.GetString(-425367190)
                            If setting <> Nothing Then
                                .FileTextBox.Text = setting
                            End If

                        Case CurSwitch = StringResources.GetString(-425367195)
                            If setting <> Nothing Then
                                ' Unlike the plain file switch, this one resolves the path first
                                ' and, on success, turns the current connection's mode Off and
                                ' marks the profile as using a connection file; an unresolvable
                                ' path or a missing value only raises a notice and leaves the text
                                ' box untouched.
                                Dim resolvedPath As String = PathResolver.Resolve(setting, PathResolver.ResolveMode.Default)
                                If resolvedPath <> Nothing Then
                                    .FileTextBox.Text = resolvedPath
                                    .CurrentConnection.Mode = _RemoteDesktopPlus.DriveMode.Off
                                    .Profile.UsesConnectionFile = True
                                Else
                                    Notifier.Show(StringResources.GetString(-425367393), Nothing)
                                End If
                            Else
                                Notifier.Show(StringResources.GetString(-425367262), CurSwitch)
                            End If

                        Case CurSwitch = StringResources.GetString(-425367370)
                            If setting <> Nothing Then
                                .Profile.WorkingDirectory = Environment.ExpandEnvironmentVariables(setting)
                            Else
                                ' With no value the working directory falls back to an environment
                                ' variable named by a resource string; GetEnvironmentVariable
                                ' returns Nothing when that variable is absent.
                                .Profile.WorkingDirectory = Environment.GetEnvironmentVariable(StringResources.GetString(-425367388))
                            End If

                        ' Matched with Like against two wildcard patterns on the whole argument;
                        ' the settings-file path is what remains after a regex removes its
                        ' matches. ExpandPath receives the Profile property ByRef, and Visual
                        ' Basic writes the expanded value back to the property after the call.
                        Case arg Like StringResources.GetString(-425367337), arg Like StringResources.GetString(-425367353)
                            .Profile.SettingsFile = Regex.Replace(arg, StringResources.GetString(-425367306), String.Empty, RegexOptions.IgnoreCase)
                            ExpandPath(My.Forms.MainForm.Profile.SettingsFile)

                        Case CurSwitch = StringResources.GetString(-425367527) OrElse CurSwitch = StringResources.GetString(-425367536)
                            ' Either of two switch names enables edit mode; a missing value clears
                            ' EditTarget so that an earlier value does not carry over.
                            .Profile.EditMode = True
                            If setting <> Nothing Then
                                .Profile.EditTarget = setting
                            Else
                                .Profile.EditTarget = Nothing
                            End If

                        Case CurSwitch = StringResources.GetString(-425367538)
                            ' Elevated mode is only requested here; after the loop it is reported
                            ' as conflicting with edit mode and switched back off when the process
                            ' is not elevated.
                            .Profile.ElevatedMode = True

                        Case arg = StringResources.GetString(-425367493) OrElse arg = StringResources.GetString(-425367512)
                            .ConsoleCheckBox.Checked = True

                        Case arg = StringResources.GetString(-425367513)
                            ' The reconnect pair keeps the check box and Profile.ReconnectMode in
                            ' step, while the clipboard pair below changes only the Profile.
                            .ReconnectCheckBox.Checked = True
                            .Profile.ReconnectMode = _RemoteDesktopPlus.DriveMode.On

                        Case arg = StringResources.GetString(-425367465)
                            .ReconnectCheckBox.Checked = False
                            .Profile.ReconnectMode = _RemoteDesktopPlus.DriveMode.Off

                        Case arg = StringResources.GetString(-425367431)
                            .Profile.ClipboardMode = _RemoteDesktopPlus.DriveMode.On

                        Case arg = StringResources.GetString(-425367436)
                            .Profile.ClipboardMode = _RemoteDesktopPlus.DriveMode.Off

                        Case CurSwitch = StringResources.GetString(-425367451)
                            ' With no value, the gateway server falls back to a fixed resource
                            ' string instead of staying empty.
                            .Profile.GatewayMode = _RemoteDesktopPlus.DriveMode.On
                            If setting <> Nothing Then
                                .Profile.GatewayServer = setting
                            Else
                                .Profile.GatewayServer = StringResources.GetString(-425365613)
                            End If

                        Case arg = StringResources.GetString(-425365621)
                            .Profile.GatewayMode = _RemoteDesktopPlus.DriveMode.Off

                        Case arg = StringResources.GetString(-425365573)
                            .Profile.SpanMode = _RemoteDesktopPlus.DriveMode.On
                            .SpanCheckBox.Checked = True

                        Case arg = StringResources.GetString(-425365590)
                            .Profile.SpanMode = _RemoteDesktopPlus.DriveMode.Off
                            .SpanCheckBox.Checked = False

                        ' A plain integer from 200 to 65535 sets an absolute width; failing that,
                        ' a formatted integer from 1 to 100 sets the relative width after a regex
                        ' removes its formatting, keeping the relative height. For example "1280"
                        ' sets width 1280, while "150" fails the first range and is tried as a
                        ' formatted value. Accepted values and the no-value form select Custom
                        ' display mode, and the combo box goes to index 0 even when the value was
                        ' rejected.
                        Case CurSwitch = StringResources.GetString(-425365537)
                            With .Profile.WindowSize
                                If setting <> Nothing Then
                                    If IsIntegerInRange(setting, 200, 65535) Then
                                        .SetWidth(CInt(setting))
                                        My.Forms.MainForm.Profile.Display.Mode = _RemoteDesktopPlus.ScreenSettings.ScreenMode.Custom
                                    ElseIf IsFormattedIntegerInRange(setting, 1, 100) Then
                                        .RelativeSize = New Size(CInt(Regex.Replace(setting, StringResources.GetString(-425365546), String.Empty)), .RelativeSize.Height)
                                        My.Forms.MainForm.Profile.Display.Mode = _RemoteDesktopPlus.ScreenSettings.ScreenMode.Custom
                                    Else
                                        Notifier.Show(StringResources.GetString(-425365567), Nothing)
                                    End If
                                Else
                                    My.Forms.MainForm.Profile.Display.Mode = _RemoteDesktopPlus.ScreenSettings.ScreenMode.Custom
                                End If
                            End With
                            .ResolutionComboBox.SelectedIndex = 0

                        ' Mirrors the width switch, changing only the height parts of WindowSize
                        ' and RelativeSize, with the same ranges and the same combo box index.
                        Case CurSwitch = StringResources.GetString(-425365529)
                            With My.Forms.MainForm.Profile.WindowSize
                                If setting <> Nothing Then
                                    If IsIntegerInRange(setting, 200, 65535) Then
                                        .SetHeight(CInt(setting))
                                        My.Forms.MainForm.Profile.Display.Mode = _RemoteDesktopPlus.ScreenSettings.ScreenMode.Custom
                                    ElseIf IsFormattedIntegerInRange(setting, 1, 100) Then
                                        .RelativeSize = New Size(.RelativeSize.Width, CInt(Regex.Replace(setting, StringResources.GetString(-425365546), String.Empty)))
                                        My.Forms.MainForm.Profile.Display.Mode = _RemoteDesktopPlus.ScreenSettings.ScreenMode.Custom
                                    Else
                                        Notifier.Show(StringResources.GetString(-425365730), Nothing)
                                    End If
                                Else
                                    My.Forms.MainForm.Profile.Display.Mode = _RemoteDesktopPlus.ScreenSettings.ScreenMode.Custom
                                End If
                            End With
                            .ResolutionComboBox.SelectedIndex = 0

                        ' A plain integer from 0 to 255 sets Scale directly in Scale mode; only
                        ' when that fails is a formatted integer from 10 to 100 stored in
                        ' RelativeSize.Width, with Scale set to -1 and ScalePercent mode. A plain
                        ' "50" therefore always lands in the first branch as Scale 50. With no
                        ' value, Scale becomes -1 in Scale mode, and the combo box goes to index 1
                        ' in every case.
                        Case CurSwitch = StringResources.GetString(-425365705)
                            With My.Forms.MainForm.Profile.ScaleSize
                                If setting <> Nothing Then
                                    If IsIntegerInRange(setting, 0, 255) Then
                                        .Scale = CInt(setting)
                                        My.Forms.MainForm.Profile.Display.Mode = _RemoteDesktopPlus.ScreenSettings.ScreenMode.Scale
                                    ElseIf IsFormattedIntegerInRange(setting, 10, 100) Then
                                        .RelativeSize = New Size(CInt(Regex.Replace(setting, StringResources.GetString(-425365546), String.Empty)), -1)
                                        .Scale = -1
                                        My.Forms.MainForm.Profile.Display.Mode = _RemoteDesktopPlus.ScreenSettings.ScreenMode.ScalePercent
                                    Else
                                        Notifier.Show(StringResources.GetString(-425365728), Nothing)
                                    End If
                                Else
                                    .Scale = -1
                                    My.Forms.MainForm.Profile.Display.Mode = _RemoteDesktopPlus.ScreenSettings.ScreenMode.Scale
                                End If
                            End With
                            .ResolutionComboBox.SelectedIndex = 1

                        Case arg = StringResources.GetString(-425365661)
                            ' Full-screen and work-area modes each select their fixed combo box
                            ' slot, 2 and 3, so the control agrees with Profile.Display.Mode.
                            .Profile.Display.Mode = _RemoteDesktopPlus.ScreenSettings.ScreenMode.FullScreen
                            .ResolutionComboBox.SelectedIndex = 2

                        Case arg = StringResources.GetString(-425365860) OrElse arg = StringResources.GetString(-425365865)
                            .Profile.Display.Mode = _RemoteDesktopPlus.ScreenSettings.ScreenMode.WorkArea
                            .ResolutionComboBox.SelectedIndex = 3

                        ' Span mode is applied only for client version 6 or later; on older
                        ' clients the argument is accepted with no effect and no notice.
                        Case CurSwitch = StringResources.GetString(-425365831) OrElse arg = StringResources.GetString(-425365847)
                            If _RemoteDesktopPlus.ClientVersion >= 6 Then
                                .Profile.Display.Mode = _RemoteDesktopPlus.ScreenSettings.ScreenMode.Span
                                .ResolutionComboBox.SelectedIndex = 4
                            End If

                        Case CurSwitch = StringResources.GetString(-425365851)
                            ' The layout value must match a pattern with two named groups, read as
                            ' the X and Y of Profile.Display.Layout; one other literal value
                            ' selects the system layout instead, and anything else raises a
                            ' notice.
                            Dim layoutPattern As String = StringResources.GetString(-425365794)
                            If ItemFormatter.IsMatch(setting, layoutPattern, True) Then
                                .Profile.Display.Layout = New Point(CInt(Regex.Match(setting, layoutPattern, RegexOptions.IgnoreCase).Groups(StringResources.GetString(-425365762)).Value), CInt(Regex.Match(setting, layoutPattern, RegexOptions.IgnoreCase).Groups(StringResources.GetString(-425365781)).Value))
                            ElseIf setting = StringResources.GetString(-425365788) Then
                                .Profile.UseSystemLayout = True
                            Else
                                Notifier.Show(StringResources.GetString(-425365997), Nothing)
                            End If

                        ' When the argument starts with a certain prefix, the decoded value
                        ' becomes the main form's caption at once; otherwise the value is stored
                        ' undecoded in Profile.WindowTitle.
                        Case ItemFormatter.IsMatch(CurSwitch, StringResources.GetString(-425365972), True)
                            If setting <> Nothing Then
                                If arg.ToLower.StartsWith(StringResources.GetString(-425365931)) Then
                                    .Text = TextDecoder.Decode(setting)
                                Else
                                    .Profile.WindowTitle = setting
                                End If
                            End If

                        Case ItemFormatter.IsMatch(CurSwitch, StringResources.GetString(-425365950), True)
                            If setting <> Nothing Then
                                With My.Forms.MainForm.Profile
                                    ' The value may carry an icon index after a separator: exactly
                                    ' two parts with a numeric second part give that index,
                                    ' otherwise index 0 is used and only the first part is kept as
                                    ' the path.
                                    Dim setArray() As String = Split(setting, StringResources.GetString(-425374754), -1, CompareMethod.Text)
                                    Dim setIconIndex As Integer = 0
                                    If setArray.Length = 2 AndAlso IsNumeric(setArray(1)) Then
                                        setIconIndex = CInt(setArray(1))
                                    End If
                                    ' The same prefix test as the title switch routes the icon to
                                    ' the tray or to the window. The tray needs an Icon object, so
                                    ' the handle from ExtractAssociatedIcon is wrapped with
                                    ' Icon.FromHandle, while the window icon keeps the raw result.
                                    ' The path is expanded before loading, and its existence is
                                    ' only checked after the loop.
                                    If arg.ToLower.StartsWith(StringResources.GetString(-425365931)) Then
                                        .TrayIconPath = setArray(0)
                                        ExpandPath(.TrayIconPath)
                                        .TrayIcon = Icon.FromHandle(IconLoader.ExtractAssociatedIcon(IntPtr.Zero, New Text.StringBuilder(.TrayIconPath), setIconIndex))
                                    Else
                                        .WindowIconPath = setArray(0)
                                        ExpandPath(.WindowIconPath)
                                        .WindowIcon = IconLoader.ExtractAssociatedIcon(IntPtr.Zero, New Text.StringBuilder(.WindowIconPath), setIconIndex)
                                    End If
                                End With
                            End If

                        Case arg = StringResources.GetString(-425365912)
                            .Profile.MinimizeOnConnect = True

                        Case arg = StringResources.GetString(-425366119)
                            .Profile.HideToolbar = True

                        ' Shell and RemoteApp values go through TextDecoder.Decode; RemoteApp also
                        ' sets RemoteAppEnabled, which the checks after the loop test against the
                        ' shell program, reconnect delay, exit-after-session and client version.
                        Case CurSwitch = StringResources.GetString(-425366124)
                            If setting <> Nothing Then
                                .Profile.ShellProgram = TextDecoder.Decode(setting)
                            Else
                                Notifier.Show(StringResources.GetString(-425367262), CurSwitch)
                            End If

                        Case CurSwitch = StringResources.GetString(-425366141)
                            If setting <> Nothing Then
                                .Profile.RemoteAppProgram = TextDecoder.Decode(setting)
                                .Profile.RemoteAppEnabled = True
                            Else
                                Notifier.Show(StringResources.GetString(-425367262), CurSwitch)
                            End If

                        Case CurSwitch = StringResources.GetString(-425366094)
                            ' For client version 7 or later the whole argument, not just its
                            ' value, is passed on through ExtraSwitches behind a separator; on
                            ' older clients it is dropped without a notice.
                            If _RemoteDesktopPlus.ClientVersion >= 7 Then
                                .Profile.ExtraSwitches.Append(StringResources.GetString(-425377127) & arg)
                            End If

                        Case CurSwitch = StringResources.GetString(-425366108)
                            ' Only one literal value turns on both AutoClose and ExitAfterSession,
                            ' and any other value raises a notice; connect mode is forced On in
                            ' every case, including a rejected value.
                            If setting = StringResources.GetString(-425366063) Then
                                .Profile.AutoClose = True
                                .Profile.ExitAfterSession = True
                            ElseIf setting <> Nothing Then
                                Notifier.Show(StringResources.GetString(-425366070), Nothing)
                            End If
                            .SetConnectMode(_RemoteDesktopPlus.DriveMode.On)

                        Case CurSwitch = StringResources.GetString(-425366045)
                            ' SetLanguage is called even with an empty setting; success is judged
                            ' afterwards by IsLanguageLoaded.
                            _RemoteDesktopPlus.SetLanguage(setting)
                            If Not .IsLanguageLoaded() Then
                                Notifier.Show(StringResources.GetString(-425366242), Nothing)
                            End If

                        Case ItemFormatter.IsMatch(CurSwitch, StringResources.GetString(-425366209), True)
                            ' A history value is passed to HistoryManager.Load, and a certain
                            ' argument prefix additionally puts the form in history-only mode.
                            If setting <> Nothing Then
                                HistoryManager.Load(setting)
                                If arg.ToLower.StartsWith(StringResources.GetString(-425366235)) Then
                                    .HistoryOnly = True
                                End If
                            End If

                        Case CurSwitch = StringResources.GetString(-425366191)
                            If setting <> Nothing Then
                                ' An integer from 0 to 65535 is taken, then reset to 1 if it
                                ' exceeds the number of screens, so with two screens "5" becomes 1
                                ' while "2" stays 2. One literal value means 0, and no value means
                                ' 1.
                                If IsIntegerInRange(setting, 0, 65535) Then
                                    .Profile.MonitorIndex = CInt(setting)
                                    If .Profile.MonitorIndex > Screen.AllScreens.Length Then
                                        .Profile.MonitorIndex = 1
                                    End If
                                ElseIf setting = StringResources.GetString(-425366198) Then
                                    .Profile.MonitorIndex = 0
                                Else
                                    Notifier.Show(StringResources.GetString(-425366152), Nothing)
                                End If
                            Else
                                .Profile.MonitorIndex = 1
                            End If

                        Case CurSwitch = StringResources.GetString(-425374809)
                            If setting <> Nothing Then
                                ' Accepts 0 to 3600; an in-range timeout is stored, but IdleMode
                                ' is raised to 1 only from 10 upward, so "5" stores 5 and leaves
                                ' IdleMode as it was. No value means IdleMode 1 with a timeout of
                                ' 1800.
                                If IsIntegerInRange(setting, 0, 3600) Then
                                    _RemoteDesktopPlus.IdleTimeout = CInt(setting)
                                    If _RemoteDesktopPlus.IdleTimeout >= 10 Then
                                        .Profile.IdleMode = 1
                                    End If
                                Else
                                    Notifier.Show(StringResources.GetString(-425366384), Nothing)
                                End If
                            Else
                                .Profile.IdleMode = 1
                                _RemoteDesktopPlus.IdleTimeout = 1800
                            End If

                        Case arg = StringResources.GetString(-425366356)
                            .Profile.ExitAfterSession = True

                        Case CurSwitch = StringResources.GetString(-425366312)
                            If setting <> Nothing Then
                                ' Accepts 0 to 3600 and defaults to 10 with no value; any delay
                                ' above 0 is later reported as a conflict with RemoteApp.
                                If IsIntegerInRange(setting, 0, 3600) Then
                                    .Profile.ReconnectDelay = CInt(setting)
                                Else
                                    Notifier.Show(StringResources.GetString(-425366326), Nothing)
                                End If
                            Else
                                .Profile.ReconnectDelay = 10
                            End If

                        Case arg = StringResources.GetString(-425366298)
                            .Profile.StartHidden = True

                        Case arg = StringResources.GetString(-425366512)
                            .Profile.StartInTray = True

                        Case arg = StringResources.GetString(-425366518)
                            .Profile.StartMinimized = True

                        Case CurSwitch = StringResources.GetString(-425366524)
                            ' A command value stores the text and sets RunCommand, which then
                            ' takes part in the start-mode conflict check after the loop.
                            If setting <> Nothing Then
                                .Profile.CommandText = setting
                                .Profile.RunCommand = True
                            Else
                                Notifier.Show(StringResources.GetString(-425366473), Nothing)
                            End If

                        Case CurSwitch = StringResources.GetString(-425366407)
                            If setting <> Nothing Then
                                ' The value is split by a regex into several connection files;
                                ' pieces that are empty after trimming are skipped and the rest
                                ' are added trimmed.
                                For Each connectionFile As String In Regex.Split(setting, StringResources.GetString(-425366416))
                                    If Trim(connectionFile) <> Nothing Then
                                        My.Forms.MainForm.Profile.ConnectionFiles.Add(Trim(connectionFile))
                                    End If
                                Next
                            End If

                        Case CurSwitch = StringResources.GetString(-425366431)
                            If setting <> Nothing Then
                                .Profile.LogFilePath = setting
                            Else
                                ' With no value the log path is derived from ExecutablePath by a
                                ' regex replacement.
                                .Profile.LogFilePath = Regex.Replace(_RemoteDesktopPlus.ExecutablePath, StringResources.GetString(-425364582), StringResources.GetString(-425364586), RegexOptions.IgnoreCase)
                            End If
                            ' An ill-formed log location only raises an alert. Logging is still
                            ' enabled below.
                            If FileUtils.ResolveFilePath(My.Forms.MainForm.Profile.LogFilePath) = FileUtils.PathCheckResult.Invalid Then
                                _RemoteDesktopPlus.AlertBox = New AlertDialog
                                With _RemoteDesktopPlus.AlertBox
                                    .Message = StringResources.GetString(-425364605)
                                    .ActionId = 161
                                    .RememberChoice = True
                                    .Show(Nothing)
                                End With
                            End If
                            .Profile.LoggingEnabled = True

                        Case arg = StringResources.GetString(-425364536)
                            .Profile.VerboseLogging = True

                        Case arg = StringResources.GetString(-425364488)
                            ' Saving settings is ignored only if portable mode is already on; a
                            ' portable switch that comes later does not undo SaveSettings.
                            If Not .Profile.Portable Then
                                My.Forms.MainForm.Profile.SaveSettings = True
                            End If

                        Case arg = StringResources.GetString(-425377011)
                            ' DPI awareness is turned on only while DpiAwareMode is still NotSet
                            ' and OsChecker reports support, so an earlier explicit setting wins.
                            If .Profile.DpiAwareMode = _RemoteDesktopPlus.DriveMode.NotSet AndAlso OsChecker.IsSupported() Then
                                .Profile.DpiAwareMode = _RemoteDesktopPlus.DriveMode.On
                            End If

                        Case arg = StringResources.GetString(-425364492)
                            _RemoteDesktopPlus.ResetSettings()

                        Case arg = StringResources.GetString(-425376967) OrElse arg = StringResources.GetString(-425364508)
                            ' Shows the usage dialog modally, disposes it and then calls
                            ' ExitApplication with code 0; ErrorCount -1 and ShowUsage False are
                            ' set before that.
                            .Profile.ErrorCount = -1
                            .Profile.ShowUsage = False
                            My.Forms.UsageForm.ShowDialog()
                            My.Forms.UsageForm.Dispose()
                            _RemoteDesktopPlus.ExitApplication(0)

                        Case arg = StringResources.GetString(-425376977)
                            .Profile.ShowUsage = True

                        Case arg = StringResources.GetString(-425377135)
                            .Profile.Portable = True

                        Case arg.StartsWith(StringResources.GetString(-425377494))
                            'Argument files are read by LoadArgumentFile.

                        Case CurSwitch = StringResources.GetString(-425364720), CurSwitch = StringResources.GetString(-425364723)
                            ' These two switches are consumed by LoadArgumentFile, which loads the
                            ' named profile or argument file; here only a missing value is
                            ' reported.
                            If setting = Nothing Then
                                Notifier.Show(StringResources.GetString(-425367262), CurSwitch)
                            End If

                        Case Else
                            ' One specific argument is passed through ExtraSwitches for client 7.1
                            ' or later and otherwise ignored; every other unrecognised argument
                            ' raises a notice naming it.
                            If arg = StringResources.GetString(-425364674) Then
                                If _RemoteDesktopPlus.ClientVersion >= 7.1 Then
                                    .Profile.ExtraSwitches.Append(StringResources.GetString(-425377127) & arg)
                                End If
                            Else
                                Notifier.Show(StringResources.GetString(-425364697), arg)
                            End If
                    End Select
                End If
            Next

            ' A server set without an explicit connect switch defaults connect mode to Off, so the
            ' checks below see a definite mode.
            If .ServerTextBox.Text <> Nothing AndAlso .GetConnectMode() = _RemoteDesktopPlus.DriveMode.NotSet Then
                .SetConnectMode(_RemoteDesktopPlus.DriveMode.Off)
            End If

            With My.Forms.MainForm.Profile
                ' These checks look at the combined result of all arguments, so the order of
                ' switches does not change them; most only raise a notice, but the elevated and
                ' portable checks also reset their flag.
                If .EditMode Then
                    If My.Forms.MainForm.ExecutableTextBox.Text <> Nothing OrElse My.Forms.MainForm.FileTextBox.Text <> Nothing Then
                        Notifier.Show(StringResources.GetString(-425364610), Nothing)
                    End If
                End If
                If .ElevatedMode Then
                    If My.Forms.MainForm.ExecutableTextBox.Text <> Nothing OrElse My.Forms.MainForm.FileTextBox.Text <> Nothing Then
                        Notifier.Show(StringResources.GetString(-425364810), Nothing)
                    End If
                End If
                If .EditMode AndAlso .ElevatedMode Then
                    ReportConflict(StringResources.GetString(-425367536), StringResources.GetString(-425367538))
                End If
                ' Elevated mode is dropped when the process lacks elevation, after the edit-mode
                ' conflict above has already been reported.
                If .ElevatedMode AndAlso Not _RemoteDesktopPlus.IsElevated Then
                    Notifier.Show(StringResources.GetString(-425364755), Nothing)
                    .ElevatedMode = False
                End If
                ' A file with no executable while connect mode is Off gets a notice.
                If My.Forms.MainForm.FileTextBox.Text <> Nothing AndAlso My.Forms.MainForm.ExecutableTextBox.Text = Nothing AndAlso My.Forms.MainForm.GetConnectMode() = _RemoteDesktopPlus.DriveMode.Off Then
                    Notifier.Show(StringResources.GetString(-425364938), Nothing)
                End If
                ' Portable mode cannot coexist with connect mode On: it is turned off and
                ' reported.
                If .Portable AndAlso My.Forms.MainForm.GetConnectMode() = _RemoteDesktopPlus.DriveMode.On Then
                    .Portable = False
                    Notifier.Show(StringResources.GetString(-425365093), Nothing)
                End If
                ' Icon paths are checked for existence only here, after their icons were already
                ' requested during the loop.
                If (.WindowIconPath <> Nothing AndAlso Not My.Computer.FileSystem.FileExists(.WindowIconPath)) OrElse (.TrayIconPath <> Nothing AndAlso Not My.Computer.FileSystem.FileExists(.TrayIconPath)) Then
                    Notifier.Show(StringResources.GetString(-425365026), Nothing)
                End If
                If .RemoteAppEnabled AndAlso _RemoteDesktopPlus.ClientVersion < 6.1 Then
                    Notifier.Show(StringResources.GetString(-425365012), Nothing)
                End If
                If .ShellProgram <> Nothing AndAlso .RemoteAppEnabled Then
                    ReportConflict(StringResources.GetString(-425366124), StringResources.GetString(-425366141))
                End If
                If .ReconnectDelay > 0 AndAlso .RemoteAppEnabled Then
                    ReportConflict(StringResources.GetString(-425366312), StringResources.GetString(-425366141))
                End If
                If .ExitAfterSession AndAlso .RemoteAppEnabled Then
                    Notifier.Show(StringResources.GetString(-425365157), Nothing)
                End If
            End With

            ' Start minimized, hidden, in tray, run command and idle mode exclude each other; each
            ' one that is set adds its switch name to a temporary list, and each pair of them is
            ' reported once.
            With New List(Of String)
                If My.Forms.MainForm.Profile.StartMinimized Then
                    .Add(StringResources.GetString(-425366518))
                End If
                If My.Forms.MainForm.Profile.StartHidden Then
                    .Add(StringResources.GetString(-425366298))
                End If
                If My.Forms.MainForm.Profile.StartInTray Then
                    .Add(StringResources.GetString(-425366512))
                End If
                If My.Forms.MainForm.Profile.RunCommand Then
                    .Add(StringResources.GetString(-425366524))
                End If
                If My.Forms.MainForm.Profile.IdleMode <> 0 Then
                    .Add(StringResources.GetString(-425374809))
                End If
                If .Count > 1 Then
                    ' Each pass reports the last item against every other remaining item and then
                    ' removes it. For example with minimized, hidden and idle set, the passes
                    ' report idle with hidden, idle with minimized, then hidden with minimized:
                    ' three notices.
                    For i As Integer = .Count - 1 To 0 Step -1
                        For j As Integer = .Count - 1 To 0 Step -1
                            If .Item(j) <> .Item(i) Then
                                ReportConflict(.Item(i), .Item(j))
                            End If
                        Next
                        .RemoveAt(i)
                    Next
                End If
            End With

            With My.Forms.MainForm.Profile.Messages
                ' Pending messages, or a positive ErrorCount, are shown together in one alert; the
                ' title is assembled from three resource strings, the middle one chosen by whether
                ' more than one message is pending.
                If .Count > 0 OrElse My.Forms.MainForm.Profile.ErrorCount > 0 Then
                    Dim title As String = StringResources.GetString(-425365351) & If(.Count > 1, StringResources.GetString(-425365316), StringResources.GetString(-425365364)) & StringResources.GetString(-425365330)
                    Dim details As String = Join(.ToArray(), Environment.NewLine)
                    ' The messages are joined into the details text before the list is cleared, so
                    ' the alert keeps them while the list starts empty for later calls.
                    .Clear()
                    _RemoteDesktopPlus.AlertBox = New AlertDialog
                    With _RemoteDesktopPlus.AlertBox
                        .Message = title
                        .TextStyle = ItemFormatter.ItemFormatStyle.Markup
                        .Details = details
                        .ActionId = 87
                        .RememberChoice = True
                        .Show(Nothing)
                    End With
                End If
            End With
        End With
    End Sub

    ''' <summary>
    ''' Builds one conflict notice: the resource template is first rendered in markup style by
    ''' ItemFormatter, then String.Format fills in the two switch names.
    ''' </summary>
    Private Sub ReportConflict(ByVal firstSwitch As String, ByVal secondSwitch As String)
        Notifier.Show(String.Format(ItemFormatter.Format(StringResources.GetString(-425365295), ItemFormatter.ItemFormatStyle.Markup, Nothing, 0), firstSwitch, secondSwitch), Nothing)
    End Sub

    ''' <summary>
    ''' Splits a raw argument string and queues the pieces in Profile.Arguments for ApplyArgument.
    ''' Argument files and named profiles are expanded on the spot by recursive calls, so their
    ''' contents are queued in place, with begin and end markers around them in ArgumentLog. With
    ''' isUri, the text is unescaped first, the split uses the separator with each space turned into
    ''' an ampersand, and each piece gets resource prefixes inserted before parsing.
    ''' </summary>
    Friend Sub LoadArgumentFile(ByVal value As String, ByVal isUri As Boolean)
        If value <> Nothing Then
            Dim separator As String = StringResources.GetString(-425373006)
            If isUri Then
                ' Derived from the normal separator by character replacement, so the two stay in
                ' step.
                separator = StringResources.GetString(-425373006).Replace(" "c, "&"c)
                value = Uri.UnescapeDataString(value)
            End If
            ' Occurrences of one string are swapped for a placeholder before splitting so the
            ' split cannot cut through them; the log entry below restores the original text, while
            ' the parsed argument has the placeholder turned into a third string after that
            ' string's own occurrences are removed.
            value = value.Replace(StringResources.GetString(-425365480), StringResources.GetString(-425376867))
            ' Splitting on a double quote yields one more part than there are quotes, so an even
            ' part count means an odd number of quotes: 'a "b' splits into two parts and raises
            ' the alert. Parsing continues afterwards.
            If value.Split(""""c).Length Mod 2 = 0 Then
                _RemoteDesktopPlus.AlertBox = New AlertDialog
                With _RemoteDesktopPlus.AlertBox
                    .Message = StringResources.GetString(-425365485)
                    .ActionId = 87
                    .RememberChoice = True
                    .Show(Nothing)
                End With
            End If

            For Each arg As String In Regex.Split(value, separator)
                If arg <> Nothing Then
                    If isUri Then
                        With arg
                            ' In URI mode a leading marker character is replaced by another
                            ' prefix, a recognised ending adds a further prefix, and a common
                            ' prefix is inserted last, so it ends up outermost.
                            If .StartsWith(StringResources.GetString(-425377494)) Then
                                arg = arg.Remove(0, 1).Insert(0, StringResources.GetString(-425365423))
                            End If
                            If .ToLower.EndsWith(StringResources.GetString(-425365438)) Then
                                arg = arg.Insert(0, StringResources.GetString(-425365377))
                            End If
                            arg = arg.Insert(0, StringResources.GetString(-425375864))
                        End With
                    End If
                    ' The log keeps the argument as written, with the placeholder turned back into
                    ' the original text.
                    My.Forms.MainForm.Profile.ArgumentLog.Append(arg.Replace(StringResources.GetString(-425376867), StringResources.GetString(-425365480)) & StringResources.GetString(-425377127))
                    arg = arg.Replace(StringResources.GetString(-425365397), String.Empty).Replace(StringResources.GetString(-425376867), StringResources.GetString(-425365397))

                    Dim pattern As String = StringResources.GetString(-425367070)
                    Dim m As Match = Regex.Match(arg, pattern, RegexOptions.IgnoreCase)
                    Dim CurSwitch As String = m.Groups(StringResources.GetString(-425373569)).Value
                    Dim setting As String = m.Groups(StringResources.GetString(-425367242)).Value

                    If setting = Nothing AndAlso arg.EndsWith(StringResources.GetString(-425373909)) Then
                        Notifier.Show(StringResources.GetString(-425367262), CurSwitch)
                    Else
                        ' Arguments are queued even when handled below, which is why ApplyArgument
                        ' must still recognise the file and profile switches.
                        My.Forms.MainForm.Profile.Arguments.Add(arg)
                        Select Case True
                            ' A file argument is recognised by its leading marker or by the file
                            ' switch with a value; the path is what remains after a regex removes
                            ' its matches, expanded by ExpandPath.
                            Case arg.StartsWith(StringResources.GetString(-425377494)), CurSwitch = StringResources.GetString(-425364723) AndAlso setting <> Nothing
                                Dim filePath As String = Regex.Replace(arg, StringResources.GetString(-425365405), String.Empty, RegexOptions.IgnoreCase)
                                ExpandPath(filePath)
                                ' An invalid path and a missing file each raise their own alert
                                ' before the file is opened.
                                Select Case FileUtils.ResolveFilePath(filePath)
                                    Case FileUtils.PathCheckResult.Invalid
                                        _RemoteDesktopPlus.AlertBox = New AlertDialog
                                        With _RemoteDesktopPlus.AlertBox
                                            .Message = StringResources.GetString(-425363569)
                                            .ActionId = 161
                                            .RememberChoice = True
                                            .Show(Nothing)
                                        End With
                                    Case FileUtils.PathCheckResult.Missing
                                        _RemoteDesktopPlus.AlertBox = New AlertDialog
                                        With _RemoteDesktopPlus.AlertBox
                                            .Message = StringResources.GetString(-425367088)
                                            .TextOptions = filePath
                                            .ActionId = 2
                                            .RememberChoice = True
                                            .Show(Nothing)
                                        End With
                                End Select

                                ' Each non-empty trimmed line is logged as information;
                                ' connection-file lines go to ConnectionFiles, lines starting with
                                ' a certain prefix are skipped, and all others are parsed by a
                                ' recursive call without URI handling, so nested files are
                                ' processed depth-first in line order.
                                Using reader As New IO.StreamReader(filePath)
                                    My.Forms.MainForm.Profile.ArgumentLog.Append(StringResources.GetString(-425363512))
                                    While reader.Peek() <> -1
                                        ' CurrentLine is shared state on _RemoteDesktopPlus and
                                        ' can be overwritten by nested calls; this loop reads it
                                        ' only before recursing.
                                        _RemoteDesktopPlus.CurrentLine = Trim(reader.ReadLine())
                                        If _RemoteDesktopPlus.CurrentLine <> Nothing Then
                                            Notifier.Show(Notifier.NoticeLevel.Information, Trim(_RemoteDesktopPlus.CurrentLine), Nothing)
                                            If HelperConnectionFIleFunctions.IsConnectionFile(_RemoteDesktopPlus.CurrentLine) Then
                                                My.Forms.MainForm.Profile.ConnectionFiles.Add(_RemoteDesktopPlus.CurrentLine)
                                                _RemoteDesktopPlus.CurrentLine = String.Format(StringResources.GetString(-425363517), _RemoteDesktopPlus.CurrentLine)
                                            ElseIf Not _RemoteDesktopPlus.CurrentLine.StartsWith(StringResources.GetString(-425375071)) Then
                                                LoadArgumentFile(_RemoteDesktopPlus.CurrentLine, False)
                                            End If
                                        End If
                                    End While
                                    My.Forms.MainForm.Profile.ArgumentLog.Append(StringResources.GetString(-425363472))
                                    Notifier.Show(Notifier.NoticeLevel.Information, StringResources.GetString(-425366931), Nothing)
                                End Using

                            ' Sets ProfileName, even to empty, then loads that profile's stored
                            ' argument string and parses it recursively; when LoadProfileArguments
                            ' returns the same string used as the placeholder above, an alert
                            ' naming the profile is shown instead.
                            Case CurSwitch = StringResources.GetString(-425364720)
                                My.Forms.MainForm.Profile.ProfileName = setting
                                If My.Forms.MainForm.Profile.ProfileName <> Nothing Then
                                    Dim profileArguments As String = MainForm.LoadProfileArguments(My.Forms.MainForm.Profile.ProfileName)
                                    If profileArguments <> StringResources.GetString(-425376867) Then
                                        My.Forms.MainForm.Profile.ArgumentLog.Append(StringResources.GetString(-425363512))
                                        LoadArgumentFile(profileArguments, False)
                                        My.Forms.MainForm.Profile.ArgumentLog.Append(StringResources.GetString(-425363472))
                                    Else
                                        _RemoteDesktopPlus.AlertBox = New AlertDialog
                                        With _RemoteDesktopPlus.AlertBox
                                            .Message = StringResources.GetString(-425363477)
                                            .TextOptions = My.Forms.MainForm.Profile.ProfileName
                                            .ActionId = 6
                                            .RememberChoice = True
                                            .Show(Nothing)
                                        End With
                                    End If
                                End If
                        End Select
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Inclusive range test on text: IsNumeric guards CInt, which rounds halves to even, so "199.5"
    ''' becomes 200 and passes a minimum of 200, while non-numeric or empty text returns False.
    ''' </summary>
    Friend Function IsIntegerInRange(ByVal value As String, ByVal minVal As Integer, ByVal maxVal As Integer) As Boolean
        Return _
            (IsNumeric(value) AndAlso (CInt(value) >= minVal) AndAlso Not (CInt(value) > maxVal))
    End Function

    ''' <summary>
    ''' Requires the value to match a format pattern, then removes the formatting string and applies
    ''' the same inclusive range test to what is left.
    ''' </summary>
    Friend Function IsFormattedIntegerInRange(ByVal value As String, ByVal minVal As Integer, ByVal maxVal As Integer) As Boolean
        Return ItemFormatter.IsMatch(value, StringResources.GetString(-425363697), True) AndAlso IsIntegerInRange(value.Replace(StringResources.GetString(-425363650), Nothing), minVal, maxVal)
    End Function

    ''' <summary>
    ''' Checks the actual process command line, not the queued list. The command line is reduced by
    ''' a regex to one named group and split on the usual separator; a token matches when its part
    ''' before the first name-value separator equals name, case-insensitively under Option Compare
    ''' Text, or, with matchPrefix, when it merely starts with name.
    ''' </summary>
    Friend Function HasArgument(ByVal name As String, ByVal matchPrefix As Boolean) As Boolean
        For Each arg As String In Regex.Split(Regex.Match(Environment.CommandLine, StringResources.GetString(-425377658)).Groups(StringResources.GetString(-425377551)).Value, StringResources.GetString(-425373006))
            If Split(arg, StringResources.GetString(-425373909), 2, CompareMethod.Text)(0) = name OrElse (matchPrefix AndAlso arg.StartsWith(name, StringComparison.OrdinalIgnoreCase)) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Reads one value from up to four registry keys, two per scope, each formed by appending
    ''' keyName (ProductName when none is given) to a base path. Each read that finds a non-empty
    ''' value overwrites result, so later keys take precedence: with ConfigScope.All a LocalMachine
    ''' value beats a CurrentUser one. Returns Nothing when no key supplies a value.
    ''' </summary>
    Friend Function LookupInstallPath(ByVal valueName As String, ByVal keyName As String, ByVal scope As _RemoteDesktopPlus.ConfigScope) As String
        Dim result As String = Nothing
        If keyName = Nothing Then
            keyName = _RemoteDesktopPlus.ProductName
        End If
        If scope = _RemoteDesktopPlus.ConfigScope.All OrElse scope = _RemoteDesktopPlus.ConfigScope.CurrentUser Then
            ReadRegistryEntry(StringResources.GetString(-425363658) & keyName, valueName, result)
            ReadRegistryEntry(StringResources.GetString(-425363637) & keyName, valueName, result)
        End If
        If scope = _RemoteDesktopPlus.ConfigScope.All OrElse scope = _RemoteDesktopPlus.ConfigScope.LocalMachine Then
            ReadRegistryEntry(StringResources.GetString(-425363603) & keyName, valueName, result)
            ReadRegistryEntry(StringResources.GetString(-425363783) & keyName, valueName, result)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Stores a value in result only when it is non-empty, leaving any earlier result intact.
    ''' Several accepted spellings are normalised to one of two canonical resource strings so
    ''' callers compare against a single form; other text passes through unchanged. An absent value
    ''' or a missing key leaves result untouched, because Registry.GetValue then returns Nothing.
    ''' </summary>
    Friend Sub ReadRegistryEntry(ByVal keyName As String, ByVal valueName As String, ByRef result As String)
        Dim entryValue As String = Nothing
        Dim rawValue As Object = My.Computer.Registry.GetValue(keyName, valueName, Nothing)
        If rawValue IsNot Nothing Then
            Dim rawText As String = CStr(rawValue)
            If rawText = StringResources.GetString(-425373170) OrElse rawText = StringResources.GetString(-425363758) OrElse rawText = StringResources.GetString(-425363761) OrElse rawText = StringResources.GetString(-425363770) Then
                entryValue = StringResources.GetString(-425373170)
            ElseIf rawText = StringResources.GetString(-425373178) OrElse rawText = StringResources.GetString(-425363728) OrElse rawText = StringResources.GetString(-425363732) OrElse rawText = StringResources.GetString(-425363738) Then
                entryValue = StringResources.GetString(-425373178)
            Else
                entryValue = rawText
            End If
            ' The debug notice shows the raw value before normalisation, and is issued only for
            ' keys matching a pattern built from ProductName and not already present in
            ' RegistryLog.
            Dim entry As String = keyName & StringResources.GetString(-425377362) & valueName & StringResources.GetString(-425363951) & CStr(rawValue)
            If Not My.Forms.MainForm.Profile.RegistryLog.Contains(entry) AndAlso ItemFormatter.IsMatch(keyName, StringResources.GetString(-425377396) & _RemoteDesktopPlus.ProductName, False) Then
                Notifier.Show(Notifier.NoticeLevel.Debug, entry, Nothing)
            End If
            If entryValue <> Nothing Then
                result = entryValue
            End If
        End If
    End Sub

    ''' <summary>
    ''' Expands environment variables, then replaces regex matches with the application's startup
    ''' folder. The path argument is changed in place through ByRef and also returned; the callers
    ''' in this module rely on the ByRef update and ignore the return value.
    ''' </summary>
    Friend Function ExpandPath(ByRef path As String) As String
        path = Environment.ExpandEnvironmentVariables(path)
        path = Regex.Replace(path, StringResources.GetString(-425363958), Application.StartupPath, RegexOptions.IgnoreCase)
        Return path
    End Function

End Module
