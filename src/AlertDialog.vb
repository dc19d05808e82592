Option Compare Text

Friend NotInheritable Class AlertDialog
    Friend Message As String = Nothing
    Friend Caption As String = RemoteDesktopPlus._RemoteDesktopPlus.ApplicationTitle
    Friend Icon As System.Windows.Forms.MessageBoxIcon = MessageBoxIcon.Error
    Friend Details As String = Nothing
    Friend TextStyle As ItemFormatter.ItemFormatStyle = ItemFormatter.ItemFormatStyle.Texto
    Friend TextOptions As String = Nothing
    Friend ActionId As Integer
    Friend HelpLink As String
    Friend RememberChoice As Boolean
    Friend Function Show(owner As System.Windows.Forms.Form) As System.Windows.Forms.DialogResult
        Dim messageText As String = ItemFormatter.Format(Me.Message, Me.TextStyle, Me.TextOptions, 0)
        Dim detailText As String = ItemFormatter.Format(Me.Details, Me.TextStyle, Me.TextOptions, 0)
        ' Text is logged only when ActionId is positive and LoggingEnabled is set. Details are logged on their
        ' own line after the message, with one substring replaced.
        If Me.ActionId > 0 AndAlso My.Forms.MainForm.Profile.LoggingEnabled Then
            My.Forms.MainForm.Profile.RegistryLog.Add(messageText)
            If detailText <> Nothing Then
                My.Forms.MainForm.Profile.RegistryLog.Add(detailText.Replace(StringResources.GetString(-425362901), StringResources.GetString(-425375299)))
            End If
        End If
        If My.Forms.WaitDialog.Visible Then
            My.Forms.WaitDialog.Close()
        End If
        Dim result As Integer
        Dim failed As Boolean
        ' When StartHidden is set, neither the toast nor the message box is shown. Result then stays 0, so
        ' Show returns DialogResult.None.
        If ToastNotification.IsAvailable AndAlso Not My.Forms.MainForm.Profile.StartHidden Then
            Dim toast As New ToastNotification
            toast.SetButtons(ToastNotification.ToastOption.Modal)
            toast.SetIcon(ToastNotification.ToastBehavior.App)
            toast.SetAllowCancel(True)
            ' Message must be set before Show, because EndsWith is called on it directly. This
            ' test decides whether the alert is a question and is repeated for the message box.
            If Me.Icon = MessageBoxIcon.Question OrElse Me.Message.EndsWith(StringResources.GetString(-425393430)) Then
                toast.SetButtons(ToastNotification.ToastOption.YesNo)
                toast.SetDefaultButton(DialogResult.No)
                toast.SetIcon(ToastNotification.ToastBehavior.Default)
            ElseIf Me.Icon = MessageBoxIcon.Information Then
                toast.SetIcon(ToastNotification.ToastBehavior.Info)
            ElseIf Me.Icon = MessageBoxIcon.None Then
                toast.SetIcon(LocalizedResources.AppIcon)
            End If
            If Me.RememberChoice Then toast.SetButtons(ToastNotification.ToastOption.BoxEx)
            ' The trailing periods are trimmed only when details follow and the pattern matches
            ' the message at most once.
            If detailText <> Nothing AndAlso System.Text.RegularExpressions.Regex.Matches(messageText, StringResources.GetString(-425393438)).Count <= 1 Then
                toast.SetMessage(messageText.TrimEnd("."c))
            Else
                toast.SetMessage(messageText)
            End If
            toast.SetCaption(Me.Caption)
            toast.SetDetails(detailText)
            toast.SetLinksEnabled(True)
            toast.SetHelpLink(Me.HelpLink)
            toast.SetCallback(AddressOf Me.OnToastAction)
            Try
                Dim handle As System.IntPtr
                ' The owner's handle is used only if some form is open. Otherwise the toast gets a
                ' zero handle.
                If System.Windows.Forms.Application.OpenForms.Count >= 1 AndAlso Not owner Is Nothing Then
                    handle = owner.Handle
                Else
                    If System.Windows.Forms.Screen.AllScreens.Count > 1 Then
                        ' Only windows of this process whose title matches either pattern are
                        ' moved by SetWindowPos to the X of the screen from LayoutHelper.TargetScreen
                        ' and the Y of WaitDialog.
                        For Each windowHandle As System.IntPtr In ConnectionMonitor.GetTopLevelWindows
                            Dim windowTitle As New System.Text.StringBuilder(String.Empty, 256)
                            IconLoader.GetWindowText(windowHandle, windowTitle, 256)
                            If windowTitle.ToString Like StringResources.GetString(-425393635) Or windowTitle.ToString Like StringResources.GetString(-425393604) Then
                                Dim processId As Integer
                                IconLoader.GetWindowThreadProcessId(windowHandle, processId)
                                If processId = System.Diagnostics.Process.GetCurrentProcess.Id Then
                                    Dim targetScreen As System.Windows.Forms.Screen = LayoutHelper.TargetScreen
                                    IconLoader.SetWindowPos(windowHandle, System.IntPtr.Zero, targetScreen.Bounds.Location.X, My.Forms.WaitDialog.Location.Y, 0, 0, 0)
                                End If
                            End If
                        Next
                    End If
                    'A veces genera un error con el control modal si el parámetro hndl no es el de un Form existente. La excepción
                    'impide que se continue con el método y se muestre el MessageBox.
                    handle = System.IntPtr.Zero
                End If
                result = toast.Show(handle)
            Catch
                failed = True
            End Try
        End If
        ' The message box is the fallback both when toasts are unavailable and when showing the
        ' toast threw.
        If Not ToastNotification.IsAvailable OrElse failed Then
            If Not My.Forms.MainForm.Profile.StartHidden Then
                'No mostrar interfaz en modo VMI.
                Dim buttons As System.Windows.Forms.MessageBoxButtons = MessageBoxButtons.OK, defaultButton As MessageBoxDefaultButton = MessageBoxDefaultButton.Button1
                If Me.Icon = MessageBoxIcon.Question OrElse Me.Message.EndsWith(StringResources.GetString(-425393430)) Then
                    ' A question here returns Yes or No, as the toast does, and No is the default
                    ' button.
                    buttons = MessageBoxButtons.YesNo : defaultButton = MessageBoxDefaultButton.Button2
                End If
                result = System.Windows.Forms.MessageBox.Show(messageText & If(detailText <> Nothing, System.Environment.NewLine & detailText, Nothing), _
                                                    ItemFormatter.Format(Me.Caption, Me.TextStyle, Me.TextOptions, 0),
                                                    buttons, Me.Icon, defaultButton)
            End If
        End If
        ' ExitApplication runs whether or not anything was shown and whatever the answer was.
        If Me.RememberChoice Then
            RemoteDesktopPlus._RemoteDesktopPlus.ExitApplication(Me.ActionId)
        End If
        Return CType(result, System.Windows.Forms.DialogResult)
    End Function
    Private Function OnToastAction(sender As HandleHolder, e As ConfigState, data As Object) As Boolean
        ' Only Comando actions whose Link passes the IsMatch check are run, through the shell.
        If e.Action = ToastNotification.ToastAction.Comando AndAlso ItemFormatter.IsMatch(e.Link, StringResources.GetString(-425393632), False) Then
            System.Windows.Forms.SendKeys.SendWait(StringResources.GetString(-425393579))
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo With {.FileName = e.Link, .UseShellExecute = True})
        End If
        ' This always returns False.
        Return False
    End Function
#Region "Constructor"
    Public Sub New()

    End Sub
#End Region
End Class
