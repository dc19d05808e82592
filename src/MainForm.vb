Option Compare Text

Imports RemoteDesktopPlus._RemoteDesktopPlus

Friend NotInheritable Class MainForm
    Inherits BaseForm

    ''' <summary>
    ''' The connect mode: On connects once the window is shown.
    ''' </summary>
    Friend NotInheritable Class ConnectionState
        Friend Property Mode() As DriveMode
    End Class

    Friend ReadOnly Property Profile() As New ConnectionProfile
    Friend ReadOnly Property CurrentConnection() As New ConnectionState
    Friend Property HistoryOnly() As Boolean

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Friend Sub SetConnectMode(ByVal mode As DriveMode)
        CurrentConnection.Mode = mode
    End Sub

    Friend Function GetConnectMode() As DriveMode
        Return CurrentConnection.Mode
    End Function

    Friend Function IsLanguageLoaded() As Boolean
        Return Language.Count > 0
    End Function

    ''' <summary>
    ''' An empty, ill-formed or taken profile name is refused with an alert.
    ''' </summary>
    Friend Function ValidateProfileName(ByVal name As String) As Boolean
        Dim message As String = Nothing
        If name = Nothing Then
            message = StringResources.GetString(-425392149)
        ElseIf name.IndexOfAny("\/:*?""<>|".ToCharArray()) >= 0 Then
            message = "The profile name {0} is not valid."
        ElseIf SettingsKey.OpenSubKey(name) IsNot Nothing Then
            message = "A profile named {0} exists already."
        Else
            Return True
        End If
        AlertBox = New AlertDialog With {.Message = message, .TextOptions = name, .TextStyle = ItemFormatter.ItemFormatStyle.Dialog}
        AlertBox.Show(Me)
        Return False
    End Function

    ''' <summary>
    ''' The stored argument text of a profile, or GetString(-425376867) when it has none.
    ''' </summary>
    Friend Shared Function LoadProfileArguments(ByVal name As String) As String
        Using key As Microsoft.Win32.RegistryKey = SettingsKey.OpenSubKey(name)
            Dim arguments As String = If(key Is Nothing, Nothing, CStr(key.GetValue("Arguments", Nothing)))
            If arguments = Nothing Then Return StringResources.GetString(-425376867)
            Return arguments
        End Using
    End Function

    ''' <summary>
    ''' Runs the client program with the connection file, else the server, and waits in
    ''' WaitDialog until the client is up; after a cancel the client is ended.
    ''' </summary>
    Friend Sub Connect()
        Dim target As String = If(FileTextBox.Text <> Nothing, FileTextBox.Text, ServerTextBox.Text)
        ConnectionCancelled = False
        Using client As Process = Process.Start(ExecutableTextBox.Text, """" & target & """")
            ConnectionMonitor.Reset(client.Id)
            UpdateTimer.Timer.Start()
            My.Forms.WaitDialog.ShowDialog(Me)
            If ConnectionCancelled AndAlso Not client.HasExited Then
                client.Kill()
            End If
        End Using
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = ApplicationTitle
        LayoutHelper.ApplyStyle(Me, ItemFormatter.ItemFormatStyle.Dialog)
        DriveSelection.LoadDriveList()
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If GetConnectMode() = DriveMode.On Then
            Connect()
        End If
    End Sub

    Private Sub ConnectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectButton.Click
        Connect()
    End Sub

    Private Sub ProfilesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfilesButton.Click
        My.Forms.ConnectionsForm.ShowDialog(Me)
    End Sub

End Class
