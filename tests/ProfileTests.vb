Imports System.Security.Cryptography
Imports RemoteDesktopPlus._RemoteDesktopPlus

Public Class ProfileTests
    Implements IDisposable

    Public Sub New()
        ResetProgram()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Clearing ConnectionsForm makes My.Forms create a new one for the next test.
        My.Forms.ConnectionsForm = Nothing
    End Sub

    ''' <summary>
    ''' Clicks Add in the profiles window and lets answer fill in the profile dialog that opens.
    ''' </summary>
    Private Shared Sub AddProfile(ByVal answer As Action(Of ProfileDialog))
        ' The timer polls the open forms every 100 ms. It is disposed once PerformClick returns,
        ' so answer has to run during that click, while the opened dialog keeps messages pumping.
        Using watcher As New Timer With {.Interval = 100}
            AddHandler watcher.Tick, Sub(sender, e)
                                         For Each form As Form In Application.OpenForms
                                             If TypeOf form Is ProfileDialog AndAlso form.Visible Then
                                                 watcher.Stop()
                                                 answer(CType(form, ProfileDialog))
                                                 Return
                                             End If
                                         Next
                                     End Sub
            watcher.Start()
            My.Forms.ConnectionsForm.Show()
            My.Forms.ConnectionsForm.AddButton.PerformClick()
        End Using
    End Sub

    Private Shared Function OpenDialog(ByVal name As String, ByVal user As String, ByVal password As String, ByVal confirmation As String) As ProfileDialog
        Dim dialog As New ProfileDialog
        ' The name loaded is set before Show and the fields are filled after it. The dialog opens
        ' on a named profile, and the tested values replace whatever loading put in.
        dialog.ProfileNameBox2.Text = "loaded"
        dialog.Show()
        dialog.ProfileNameBox2.Text = name
        dialog.UserBox2.Text = user
        dialog.Password1Box2.Text = password
        dialog.Password2Box2.Text = confirmation
        Return dialog
    End Function

    <Fact>
    Public Sub AddStoresTheProfileThroughTheDialogsOk()
        AddProfile(Sub(dialog)
                       ' While the dialog is open, the profiles window holds a pending profile.
                       Assert.True(My.Forms.ConnectionsForm.Options.IsPending)
                       dialog.ProfileNameBox2.Text = "office"
                       dialog.UserBox2.Text = "alice"
                       dialog.Password1Box2.Text = "Secret"
                       dialog.Password2Box2.Text = "Secret"
                       dialog.OkButton2.PerformClick()
                   End Sub)

        ' OK creates one subkey per profile under SettingsKey. It stores the user as text, the
        ' password as UTF-8 bytes protected for the current user, and AutoLogon as 1.
        Assert.Equal({"office"}, SettingsKey.GetSubKeyNames())
        Using key As Microsoft.Win32.RegistryKey = SettingsKey.OpenSubKey("office")
            Assert.Equal("alice", key.GetValue("User"))
            Assert.Equal("Secret", Text.Encoding.UTF8.GetString(ProtectedData.Unprotect(CType(key.GetValue("Password"), Byte()), Nothing, DataProtectionScope.CurrentUser)))
            Assert.Equal(1, key.GetValue("AutoLogon"))
        End Using
        ' The only profile becomes the default, though its box was not ticked.
        Assert.Equal("office", Preferences.GetDefaultProfile())
        ' An existing profile yields the current process's arguments after the executable, joined
        ' by spaces. An absent profile yields a fixed message text instead.
        Assert.Equal(String.Join(" ", New List(Of String)(Environment.GetCommandLineArgs()).GetRange(1, Environment.GetCommandLineArgs().Length - 1)), MainForm.LoadProfileArguments("office"))
        Assert.Equal("-425376867", MainForm.LoadProfileArguments("absent"))
    End Sub

    <Fact>
    Public Sub CancelRemovesThePendingProfile()
        AddProfile(Sub(dialog) dialog.CancelButton2.PerformClick())
        ' Cancel deletes the pending profile, leaving no profiles and nothing pending.
        Assert.Equal(0, Preferences.GetProfileCount())
        Assert.False(My.Forms.ConnectionsForm.Options.IsPending)
    End Sub

    <Theory>
    <InlineData("", "alice", "Secret", "Secret", -425392149)>
    <InlineData("office", "", "Secret", "Secret", -425392376)>
    <InlineData("office", "alice", "Secret", "secret", -425392302)>
    Public Sub RefusedInputsKeepTheDialogOpen(ByVal name As String, ByVal user As String, ByVal password As String, ByVal confirmation As String, ByVal messageId As Integer)
        ' Each row breaks one rule: an empty name, an empty user, or a confirmation that differs
        ' only in case, so the password comparison is case-sensitive. AlertBox.Message holds the
        ' text for messageId.
        Using dialog As ProfileDialog = OpenDialog(name, user, password, confirmation)
            dialog.OkButton2.PerformClick()
            Assert.Equal(messageId.ToString(), AlertBox.Message)
            Assert.True(dialog.Visible)
            ' Only the mismatch row turns the confirmation box MismatchColor, and the other rows
            ' leave it at the window color.
            Assert.Equal(If(confirmation = "secret", MismatchColor, SystemColors.Window), dialog.Password2Box2.BackColor)
        End Using
    End Sub

    <Theory>
    <InlineData("taken")>
    <InlineData("a\b")>
    Public Sub RenameToATakenOrIllFormedNameIsRefused(ByVal name As String)
        ' taken is created beforehand so that renaming the loaded profile to it collides. a\b
        ' holds a backslash, which the registry reads as a key path separator.
        SettingsKey.CreateSubKey("taken").Close()
        Using dialog As ProfileDialog = OpenDialog(name, "alice", "Secret", "Secret")
            dialog.OkButton2.PerformClick()
            Assert.True(dialog.Visible)
            ' The refused name reaches the alert as its text options.
            Assert.Equal(name, AlertBox.TextOptions)
        End Using
    End Sub

    <Fact>
    Public Sub UntickingClearsTheDefaultOnlyWhenItNamesThisProfile()
        SettingsKey.CreateSubKey("home").Close()
        SettingsKey.CreateSubKey("office").Close()
        ' home is made the default. Saving office with its default box unticked keeps home as the
        ' default, but saving home unticked clears it, so the checks expect home and then Nothing.
        Preferences.SetDefaultProfile("home")
        For Each name As String In {"office", "home"}
            Using dialog As New ProfileDialog
                dialog.ProfileNameBox2.Text = name
                dialog.Show()
                dialog.UserBox2.Text = "alice"
                dialog.Password1Box2.Text = "Secret"
                dialog.Password2Box2.Text = "Secret"
                dialog.OkButton2.PerformClick()
                Assert.Equal(DialogResult.OK, dialog.DialogResult)
            End Using
            Assert.Equal(If(name = "office", "home", Nothing), Preferences.GetDefaultProfile())
        Next
    End Sub

End Class
