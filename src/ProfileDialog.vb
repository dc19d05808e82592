' Edits a profile's name, user name and a password entered twice, validates them and updates the
' default-profile setting before closing with OK. Load keeps the original name in Tag so the OK
' handler can tell whether the name was changed. Any validation failure shows the shared alert
' dialog, focuses the offending box and leaves the dialog open. Text comparison makes the = and <>
' string checks case-insensitive.
Option Compare Text

Friend NotInheritable Class ProfileDialog
    Inherits BaseForm

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub ProfileDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Kept so OkButton2_Click can compare the final name with the one the dialog opened with.
        Tag = ProfileNameBox2.Text

        LayoutHelper.ApplyStyle(Me, ItemFormatter.ItemFormatStyle.Dialog)

    End Sub

    Private Sub SelectAll(ByVal sender As Object, ByVal e As EventArgs) Handles Password1Box2.Enter, Password2Box2.Enter, UserBox2.Enter, ProfileNameBox2.Enter

        CType(sender, TextBox).SelectAll()

    End Sub

    Private Sub Password_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Password1Box2.TextChanged, Password2Box2.TextChanged

        ' Ordinal comparison keeps passwords case-sensitive despite Option Compare Text.
        If String.CompareOrdinal(Password2Box2.Text, Password1Box2.Text) <> 0 Then
            Password2Box2.BackColor = RemoteDesktopPlus._RemoteDesktopPlus.MismatchColor
        Else
            Password2Box2.BackColor = SystemColors.Window
        End If

    End Sub

    Private Sub OkButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OkButton2.Click

        RemoteDesktopPlus._RemoteDesktopPlus.AlertBox = New AlertDialog
        With RemoteDesktopPlus._RemoteDesktopPlus.AlertBox

            ' Cleared first so the check below can tell whether any validation rule set a message.
            .Message = Nothing
            .TextStyle = ItemFormatter.ItemFormatStyle.Dialog

            ' Comparing with Nothing is also true for an empty string, so blank fields fail here.
            If ProfileNameBox2.Text = Nothing Then
                .Message = StringResources.GetString(-425392149)
                .Show(Me)

                ProfileNameBox2.Focus()
            ElseIf UserBox2.Text = Nothing Then
                .Message = StringResources.GetString(-425392376)
                .Show(Me)

                UserBox2.Focus()
            ElseIf Password1Box2.Text = Nothing Then
                .Message = StringResources.GetString(-425392332)
                .Show(Me)

                Password1Box2.Focus()
            ElseIf String.CompareOrdinal(Password1Box2.Text, Password2Box2.Text) <> 0 Then
                .Message = StringResources.GetString(-425392302)
                .Show(Me)

                Password1Box2.Focus()

            End If

            If .Message = Nothing Then

                Dim ProfileNameLoc As String = CStr(Tag)

                ' A case-only rename such as Work to work differs under the case-sensitive Compare
                ' but is equal under <> with Text comparison, so it skips ValidateProfileName; any
                ' other rename must pass it or the dialog stays open.
                If String.Compare(ProfileNameLoc, ProfileNameBox2.Text, False) <> 0 AndAlso ProfileNameLoc <> ProfileNameBox2.Text AndAlso Not My.Forms.MainForm.ValidateProfileName(ProfileNameBox2.Text) Then
                    ProfileNameBox2.Focus()
                    Return
                End If

                ' When the count is 1, the default box is forced on, so that profile becomes the
                ' default.
                If Preferences.GetProfileCount() = 1 Then
                    DefaultProfileCheckBox2.Checked = True
                End If

                If DefaultProfileCheckBox2.Checked Then
                    Preferences.SetDefaultProfile(ProfileNameBox2.Text)
                Else
                    ' Unchecking default on the profile that is currently the default deletes the
                    ' stored default value.
                    Dim DefaultProfileLoc As String = Preferences.GetDefaultProfile()
                    If DefaultProfileLoc <> Nothing AndAlso DefaultProfileLoc = ProfileNameBox2.Text Then
                        RemoteDesktopPlus._RemoteDesktopPlus.SettingsKey.DeleteValue(StringResources.GetString(-425369214))
                    End If
                End If

                DialogResult = DialogResult.OK
                Close()

            End If
        End With

    End Sub

    Private Sub CancelButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton2.Click

        DialogResult = DialogResult.Cancel
        My.Forms.ConnectionsForm.Options.IsPending = False
        Close()

    End Sub

    Private Sub ProfileDialog_Disposed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed

        ProfileNameBox2.Clear()
        UserBox2.Clear()
        Password1Box2.Clear()
        Password2Box2.Clear()
        ProfileNameBox2.Focus()

    End Sub

End Class
