Option Compare Text

Imports System.Security.Cryptography
Imports RemoteDesktopPlus._RemoteDesktopPlus

''' <summary>
''' The saved connection profiles, each a subkey of SettingsKey.
''' </summary>
Friend NotInheritable Class ConnectionsForm
    Inherits BaseForm

    Friend NotInheritable Class ConnectionsOptions
        ''' <summary>
        ''' True while a profile stored by Add waits for ProfileDialog's OK; its Cancel clears it.
        ''' </summary>
        Friend Property IsPending() As Boolean
    End Class

    Friend ReadOnly Property Options() As New ConnectionsOptions

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub ConnectionsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = ApplicationTitle
        ListProfiles()
    End Sub

    Private Sub ListProfiles()
        ProfileListBox.Items.Clear()
        ProfileListBox.Items.AddRange(SettingsKey.GetSubKeyNames())
    End Sub

    ''' <summary>
    ''' Stores a pending profile under a new free name, so that it is counted while ProfileDialog
    ''' shows; OK stores the dialog's values under the name it ends with, else the pending profile
    ''' is removed again.
    ''' </summary>
    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim pendingName As String
        Dim number As Integer = 0
        Do
            number += 1
            pendingName = "Profile " & number
        Loop While SettingsKey.OpenSubKey(pendingName) IsNot Nothing
        SettingsKey.CreateSubKey(pendingName).Close()
        Options.IsPending = True

        Using dialog As New ProfileDialog
            dialog.ProfileNameBox2.Text = pendingName
            If dialog.ShowDialog(Me) = DialogResult.OK AndAlso Options.IsPending Then
                Dim name As String = dialog.ProfileNameBox2.Text
                If name <> pendingName Then
                    SettingsKey.DeleteSubKeyTree(pendingName)
                End If
                Using key As Microsoft.Win32.RegistryKey = SettingsKey.CreateSubKey(name)
                    key.SetValue("User", dialog.UserBox2.Text)
                    key.SetValue("Password", ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(dialog.Password1Box2.Text), Nothing, DataProtectionScope.CurrentUser))
                    key.SetValue("AutoLogon", If(dialog.SecureCheckBox2.Checked, 1, 0))
                    key.SetValue("Arguments", String.Join(" ", My.Application.CommandLineArgs))
                End Using
            Else
                SettingsKey.DeleteSubKeyTree(pendingName, False)
            End If
        End Using

        Options.IsPending = False
        ListProfiles()
    End Sub

End Class
