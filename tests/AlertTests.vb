Imports RemoteDesktopPlus._RemoteDesktopPlus

Public Class AlertTests

    Public Sub New()
        ResetProgram()
    End Sub

    <Fact>
    Public Sub LoggingKeepsMessageAndDetailsOnlyForPositiveActionIds()
        My.Forms.MainForm.Profile.LoggingEnabled = True
        ' The dialog with ActionId 0 adds nothing to RegistryLog. The dialog with ActionId 5 adds
        ' its message and then a details entry, so the log ends up with exactly two items.
        Call New AlertDialog With {.Message = "unlogged", .ActionId = 0}.Show(Nothing)
        Call New AlertDialog With {.Message = "failed", .Details = "a-425362901b", .ActionId = 5}.Show(Nothing)
        Assert.Equal({"failed", "a-425375299b"}, My.Forms.MainForm.Profile.RegistryLog)
    End Sub

    <Fact>
    Public Sub HiddenStartShowsNothingAfterClosingTheWaitDialog()
        My.Forms.WaitDialog.Show()
        ' StartHidden is still set by ResetProgram, so Show returns DialogResult.None without
        ' showing a window. It also leaves the wait dialog opened above closed.
        Assert.Equal(DialogResult.None, New AlertDialog With {.Message = "m"}.Show(Nothing))
        Assert.False(My.Forms.WaitDialog.Visible)
    End Sub

    <Theory>
    <InlineData(MessageBoxIcon.Question, "Go on?", DialogResult.No)>
    <InlineData(MessageBoxIcon.Error, "Stopped-425393430", DialogResult.No)>
    <InlineData(MessageBoxIcon.Error, "Stopped.", DialogResult.OK)>
    Public Sub MessageBoxMakesQuestionsYesNoWithNoAsDefault(ByVal icon As MessageBoxIcon, ByVal message As String, ByVal enterGives As DialogResult)
        My.Forms.MainForm.Profile.StartHidden = False
        Dim shown As Boolean
        ' The windows that are already visible are recorded first, so the background task presses
        ' Enter only in the alert's new window. Setting shown after Show returns stops that task's
        ' polling.
        Dim known As List(Of String) = VisibleProgramWindows()
        Dim answer As Threading.Tasks.Task = Threading.Tasks.Task.Run(Sub() PressEnterInNewWindow(known, Function() shown))
        Dim result As DialogResult = New AlertDialog With {.Message = message, .Icon = icon, .Details = "details"}.Show(Nothing)
        shown = True
        answer.Wait()
        ' Enter picks the default button. The second row shows that an error message can also get
        ' Yes/No with No as default, depending on its text.
        Assert.Equal(enterGives, result)
    End Sub

End Class
