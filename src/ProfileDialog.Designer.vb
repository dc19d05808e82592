<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProfileDialog
    Inherits BaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim c_Password2_IS As New System.Security.SecureString
        Dim c_Password1_IS As New System.Security.SecureString
        Me.UserBox2 = New System.Windows.Forms.TextBox
        Me.CancelButton2 = New System.Windows.Forms.Button
        Me.OkButton2 = New System.Windows.Forms.Button
        Me.ProfileNameBox2 = New System.Windows.Forms.TextBox
        Me.ProfileNameLabel2 = New System.Windows.Forms.Label
        Me.UserLabel2 = New System.Windows.Forms.Label
        Me.PasswordLabel12 = New System.Windows.Forms.Label
        Me.PasswordLabel22 = New System.Windows.Forms.Label
        Me.DefaultProfileCheckBox2 = New System.Windows.Forms.CheckBox
        Me.SeparatorLabel2 = New System.Windows.Forms.Label
        Me.SecureCheckBox2 = New System.Windows.Forms.CheckBox
        Me.Password2Box2 = New SecurePasswordTextBox
        Me.Password1Box2 = New SecurePasswordTextBox
        Me.SuspendLayout()
        '
        'UserBox2
        '
        Me.UserBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UserBox2.Location = New System.Drawing.Point(123, 89)
        Me.UserBox2.Name = "c_User"
        Me.UserBox2.Size = New System.Drawing.Size(187, 20)
        Me.UserBox2.TabIndex = 3
        '
        'CancelButton2
        '
        Me.CancelButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton2.Location = New System.Drawing.Point(235, 238)
        Me.CancelButton2.Name = "Cancel_Button"
        Me.CancelButton2.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton2.TabIndex = 10
        Me.CancelButton2.Text = "Cancel"
        '
        'OkButton2
        '
        Me.OkButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OkButton2.Location = New System.Drawing.Point(154, 238)
        Me.OkButton2.Name = "OK_Button"
        Me.OkButton2.Size = New System.Drawing.Size(75, 23)
        Me.OkButton2.TabIndex = 9
        Me.OkButton2.Text = "OK"
        '
        'ProfileNameBox2
        '
        Me.ProfileNameBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProfileNameBox2.Location = New System.Drawing.Point(123, 49)
        Me.ProfileNameBox2.Name = "c_ProfileName"
        Me.ProfileNameBox2.Size = New System.Drawing.Size(187, 20)
        Me.ProfileNameBox2.TabIndex = 1
        '
        'ProfileNameLabel2
        '
        Me.ProfileNameLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProfileNameLabel2.AutoSize = True
        Me.ProfileNameLabel2.Location = New System.Drawing.Point(8, 52)
        Me.ProfileNameLabel2.Name = "c_ProfileNameLabel"
        Me.ProfileNameLabel2.Size = New System.Drawing.Size(68, 13)
        Me.ProfileNameLabel2.TabIndex = 0
        Me.ProfileNameLabel2.Text = "Profile name:"
        '
        'UserLabel2
        '
        Me.UserLabel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.UserLabel2.AutoSize = True
        Me.UserLabel2.Location = New System.Drawing.Point(8, 92)
        Me.UserLabel2.Name = "c_UserLabel"
        Me.UserLabel2.Size = New System.Drawing.Size(61, 13)
        Me.UserLabel2.TabIndex = 2
        Me.UserLabel2.Text = "User name:"
        '
        'PasswordLabel12
        '
        Me.PasswordLabel12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PasswordLabel12.AutoSize = True
        Me.PasswordLabel12.Location = New System.Drawing.Point(8, 118)
        Me.PasswordLabel12.Name = "c_PasswordLabel1"
        Me.PasswordLabel12.Size = New System.Drawing.Size(56, 13)
        Me.PasswordLabel12.TabIndex = 4
        Me.PasswordLabel12.Text = "Password:"
        '
        'PasswordLabel22
        '
        Me.PasswordLabel22.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PasswordLabel22.AutoSize = True
        Me.PasswordLabel22.Location = New System.Drawing.Point(8, 143)
        Me.PasswordLabel22.Name = "c_PasswordLabel2"
        Me.PasswordLabel22.Size = New System.Drawing.Size(93, 13)
        Me.PasswordLabel22.TabIndex = 6
        Me.PasswordLabel22.Text = "Confirm password:"
        '
        'DefaultProfileCheckBox2
        '
        Me.DefaultProfileCheckBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DefaultProfileCheckBox2.AutoSize = True
        Me.DefaultProfileCheckBox2.Location = New System.Drawing.Point(10, 203)
        Me.DefaultProfileCheckBox2.Name = "c_DefaultProfile"
        Me.DefaultProfileCheckBox2.Size = New System.Drawing.Size(91, 17)
        Me.DefaultProfileCheckBox2.TabIndex = 8
        Me.DefaultProfileCheckBox2.Text = "Default profile"
        Me.DefaultProfileCheckBox2.UseVisualStyleBackColor = True
        '
        'SeparatorLabel2
        '
        Me.SeparatorLabel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SeparatorLabel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.SeparatorLabel2.Location = New System.Drawing.Point(-2, 227)
        Me.SeparatorLabel2.Name = "c_Separator"
        Me.SeparatorLabel2.Size = New System.Drawing.Size(324, 2)
        Me.SeparatorLabel2.TabIndex = 17
        Me.SeparatorLabel2.UseCompatibleTextRendering = True
        '
        'SecureCheckBox2
        '
        Me.SecureCheckBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SecureCheckBox2.AutoSize = True
        Me.SecureCheckBox2.Checked = True
        Me.SecureCheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SecureCheckBox2.Location = New System.Drawing.Point(10, 182)
        Me.SecureCheckBox2.Name = "c_Secure"
        Me.SecureCheckBox2.Size = New System.Drawing.Size(297, 17)
        Me.SecureCheckBox2.TabIndex = 8
        Me.SecureCheckBox2.Text = "Automatically log on with specified user name and password"
        Me.SecureCheckBox2.UseVisualStyleBackColor = True
        '
        'Password2Box2
        '
        Me.Password2Box2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Password2Box2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Password2Box2.Location = New System.Drawing.Point(123, 140)
        Me.Password2Box2.Name = "c_Password2"
        Me.Password2Box2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(8226)
        Me.Password2Box2.SetSecurePassword(c_Password2_IS)
        Me.Password2Box2.Size = New System.Drawing.Size(187, 20)
        Me.Password2Box2.TabIndex = 7
        Me.Password2Box2.UseSystemPasswordChar = True
        '
        'Password1Box2
        '
        Me.Password1Box2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Password1Box2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Password1Box2.Location = New System.Drawing.Point(123, 115)
        Me.Password1Box2.Name = "c_Password1"
        Me.Password1Box2.SetSecurePassword(c_Password1_IS)
        Me.Password1Box2.Size = New System.Drawing.Size(187, 20)
        Me.Password1Box2.TabIndex = 5
        Me.Password1Box2.UseSystemPasswordChar = True
        '
        'ProfileDialog
        '
        Me.AcceptButton = Me.OkButton2
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.CancelButton2
        Me.ClientSize = New System.Drawing.Size(321, 268)
        Me.Controls.Add(Me.SeparatorLabel2)
        Me.Controls.Add(Me.SecureCheckBox2)
        Me.Controls.Add(Me.DefaultProfileCheckBox2)
        Me.Controls.Add(Me.PasswordLabel22)
        Me.Controls.Add(Me.PasswordLabel12)
        Me.Controls.Add(Me.UserLabel2)
        Me.Controls.Add(Me.ProfileNameLabel2)
        Me.Controls.Add(Me.ProfileNameBox2)
        Me.Controls.Add(Me.CancelButton2)
        Me.Controls.Add(Me.OkButton2)
        Me.Controls.Add(Me.Password2Box2)
        Me.Controls.Add(Me.Password1Box2)
        Me.Controls.Add(Me.UserBox2)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ProfileDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add New Connection Profile"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UserBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Password2Box2 As SecurePasswordTextBox
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
    Friend WithEvents OkButton2 As System.Windows.Forms.Button
    Friend WithEvents ProfileNameBox2 As System.Windows.Forms.TextBox
    Friend WithEvents ProfileNameLabel2 As System.Windows.Forms.Label
    Friend WithEvents UserLabel2 As System.Windows.Forms.Label
    Friend WithEvents PasswordLabel12 As System.Windows.Forms.Label
    Friend WithEvents PasswordLabel22 As System.Windows.Forms.Label
    Friend WithEvents Password1Box2 As SecurePasswordTextBox
    Friend WithEvents DefaultProfileCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents SeparatorLabel2 As System.Windows.Forms.Label
    Friend WithEvents SecureCheckBox2 As System.Windows.Forms.CheckBox
End Class
