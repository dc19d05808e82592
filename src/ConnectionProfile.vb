Option Compare Text

Imports RemoteDesktopPlus._RemoteDesktopPlus

''' <summary>
''' A size given in pixels, as a percentage (RelativeSize) or as a scale.
''' </summary>
Friend NotInheritable Class DisplaySize

    ''' <summary>
    ''' Written one field at a time by SetWidth and SetHeight. This works because _size is a field:
    ''' a property returning a Size structure would hand back a copy. Nothing here reads it back,
    ''' and it is kept apart from RelativeSize.
    ''' </summary>
    Private _size As Size

    Friend Property RelativeSize() As Size
    Friend Property Scale() As Integer

    ''' <summary>
    ''' Changes only the width, so a later SetHeight keeps it; for example, SetWidth(800) then
    ''' SetHeight(600) leaves 800 by 600.
    ''' </summary>
    Friend Sub SetWidth(ByVal value As Integer)
        _size.Width = value
    End Sub

    Friend Sub SetHeight(ByVal value As Integer)
        _size.Height = value
    End Sub

End Class

''' <summary>
''' Everything the command line, the drive list and the alerts set for one start of the program.
''' </summary>
Friend NotInheritable Class ConnectionProfile

    ''' <summary>
    ''' Each collection below is created with the profile and its reference can't be replaced, so
    ''' callers fill or clear it in place. Notifier adds its formatted errors to Messages and its
    ''' log lines to RegistryLog.
    ''' </summary>
    Friend ReadOnly Property Arguments() As New List(Of String)
    Friend ReadOnly Property ArgumentLog() As New Text.StringBuilder
    Friend ReadOnly Property Messages() As New List(Of String)
    Friend ReadOnly Property RegistryLog() As New List(Of String)
    Friend ReadOnly Property ConnectionFiles() As New List(Of String)
    Friend ReadOnly Property ExtraSwitches() As New Text.StringBuilder
    Friend ReadOnly Property Drives() As New List(Of DriveEntry)
    Friend ReadOnly Property SelectedDrives() As New List(Of String)
    ''' <summary>
    ''' WindowSize and ScaleSize are separate DisplaySize objects, so setting one never changes the
    ''' other.
    ''' </summary>
    Friend ReadOnly Property WindowSize() As New DisplaySize
    Friend ReadOnly Property ScaleSize() As New DisplaySize
    Friend ReadOnly Property Display() As New ScreenSettings

    Friend Property ProfileName() As String
    Friend Property SkipArguments() As Boolean
    Friend Property UsesConnectionFile() As Boolean
    Friend Property WorkingDirectory() As String
    Friend Property SettingsFile() As String
    Friend Property EditMode() As Boolean
    Friend Property EditTarget() As String
    Friend Property ElevatedMode() As Boolean
    ''' <summary>
    ''' The DriveMode properties start as NotSet, the enum's zero, until something sets them.
    ''' </summary>
    Friend Property ReconnectMode() As DriveMode
    Friend Property ClipboardMode() As DriveMode
    Friend Property GatewayMode() As DriveMode
    Friend Property GatewayServer() As String
    Friend Property SpanMode() As DriveMode
    Friend Property DpiAwareMode() As DriveMode
    Friend Property Mode() As DriveMode
    Friend Property DriveSetting() As String
    Friend Property UseSystemLayout() As Boolean
    Friend Property WindowTitle() As String
    Friend Property TrayIconPath() As String
    Friend Property TrayIcon() As Icon
    Friend Property WindowIconPath() As String
    Friend Property WindowIcon() As IntPtr
    Friend Property MinimizeOnConnect() As Boolean
    Friend Property HideToolbar() As Boolean
    Friend Property ShellProgram() As String
    Friend Property RemoteAppProgram() As String
    Friend Property RemoteAppEnabled() As Boolean
    Friend Property AutoClose() As Boolean
    Friend Property ExitAfterSession() As Boolean
    ''' <summary>
    ''' LayoutHelper.TargetScreen counts this from 1: with two screens, 2 picks AllScreens(1), while
    ''' 0 or 3 falls back to the primary screen.
    ''' </summary>
    Friend Property MonitorIndex() As Integer
    Friend Property IdleMode() As Integer
    Friend Property ReconnectDelay() As Integer
    Friend Property StartHidden() As Boolean
    Friend Property StartInTray() As Boolean
    Friend Property StartMinimized() As Boolean
    Friend Property CommandText() As String
    Friend Property RunCommand() As Boolean
    Friend Property LogFilePath() As String
    ''' <summary>
    ''' Notifier logs nothing unless this is True; Debug lines need VerboseLogging as well.
    ''' </summary>
    Friend Property LoggingEnabled() As Boolean
    Friend Property VerboseLogging() As Boolean
    Friend Property Portable() As Boolean
    Friend Property SaveSettings() As Boolean
    Friend Property ErrorCount() As Integer
    Friend Property ShowUsage() As Boolean

End Class
