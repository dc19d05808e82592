<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.ServerLabel = New HighQualityLabel
        Me.ServerTextBox = New System.Windows.Forms.TextBox
        Me.ExecutableLabel = New HighQualityLabel
        Me.ExecutableTextBox = New System.Windows.Forms.TextBox
        Me.FileLabel = New HighQualityLabel
        Me.FileTextBox = New System.Windows.Forms.TextBox
        Me.ConsoleCheckBox = New System.Windows.Forms.CheckBox
        Me.ReconnectCheckBox = New System.Windows.Forms.CheckBox
        Me.SpanCheckBox = New System.Windows.Forms.CheckBox
        Me.ResolutionLabel = New HighQualityLabel
        Me.ResolutionComboBox = New System.Windows.Forms.ComboBox
        Me.DriveLabel = New HighQualityLabel
        Me.DriveListBox = New System.Windows.Forms.CheckedListBox
        Me.ProfilesButton = New System.Windows.Forms.Button
        Me.ConnectButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'ServerLabel
        '
        Me.ServerLabel.AutoSize = True
        Me.ServerLabel.Location = New System.Drawing.Point(8, 15)
        Me.ServerLabel.Name = "c_ServerLabel"
        Me.ServerLabel.Text = "Server:"
        '
        'ServerTextBox
        '
        Me.ServerTextBox.Location = New System.Drawing.Point(100, 12)
        Me.ServerTextBox.Name = "c_Server"
        Me.ServerTextBox.Size = New System.Drawing.Size(210, 20)
        Me.ServerTextBox.TabIndex = 1
        '
        'ExecutableLabel
        '
        Me.ExecutableLabel.AutoSize = True
        Me.ExecutableLabel.Location = New System.Drawing.Point(8, 41)
        Me.ExecutableLabel.Name = "c_ExecutableLabel"
        Me.ExecutableLabel.Text = "Client program:"
        '
        'ExecutableTextBox
        '
        Me.ExecutableTextBox.Location = New System.Drawing.Point(100, 38)
        Me.ExecutableTextBox.Name = "c_Executable"
        Me.ExecutableTextBox.Size = New System.Drawing.Size(210, 20)
        Me.ExecutableTextBox.TabIndex = 2
        '
        'FileLabel
        '
        Me.FileLabel.AutoSize = True
        Me.FileLabel.Location = New System.Drawing.Point(8, 67)
        Me.FileLabel.Name = "c_FileLabel"
        Me.FileLabel.Text = "Connection file:"
        '
        'FileTextBox
        '
        Me.FileTextBox.Location = New System.Drawing.Point(100, 64)
        Me.FileTextBox.Name = "c_File"
        Me.FileTextBox.Size = New System.Drawing.Size(210, 20)
        Me.FileTextBox.TabIndex = 3
        '
        'ConsoleCheckBox
        '
        Me.ConsoleCheckBox.AutoSize = True
        Me.ConsoleCheckBox.Location = New System.Drawing.Point(10, 92)
        Me.ConsoleCheckBox.Name = "c_Console"
        Me.ConsoleCheckBox.TabIndex = 4
        Me.ConsoleCheckBox.Text = "Console"
        Me.ConsoleCheckBox.UseVisualStyleBackColor = True
        '
        'ReconnectCheckBox
        '
        Me.ReconnectCheckBox.AutoSize = True
        Me.ReconnectCheckBox.Location = New System.Drawing.Point(110, 92)
        Me.ReconnectCheckBox.Name = "c_Reconnect"
        Me.ReconnectCheckBox.TabIndex = 5
        Me.ReconnectCheckBox.Text = "Reconnect"
        Me.ReconnectCheckBox.UseVisualStyleBackColor = True
        '
        'SpanCheckBox
        '
        Me.SpanCheckBox.AutoSize = True
        Me.SpanCheckBox.Location = New System.Drawing.Point(220, 92)
        Me.SpanCheckBox.Name = "c_Span"
        Me.SpanCheckBox.TabIndex = 6
        Me.SpanCheckBox.Text = "Span"
        Me.SpanCheckBox.UseVisualStyleBackColor = True
        '
        'ResolutionLabel
        '
        Me.ResolutionLabel.AutoSize = True
        Me.ResolutionLabel.Location = New System.Drawing.Point(8, 122)
        Me.ResolutionLabel.Name = "c_ResolutionLabel"
        Me.ResolutionLabel.Text = "Resolution:"
        '
        'ResolutionComboBox
        '
        Me.ResolutionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ResolutionComboBox.Items.AddRange(New Object() {"Custom", "Scale", "Full screen", "Work area", "Span"})
        Me.ResolutionComboBox.Location = New System.Drawing.Point(100, 119)
        Me.ResolutionComboBox.Name = "c_Resolution"
        Me.ResolutionComboBox.Size = New System.Drawing.Size(210, 21)
        Me.ResolutionComboBox.TabIndex = 7
        '
        'DriveLabel
        '
        Me.DriveLabel.AutoSize = True
        Me.DriveLabel.Location = New System.Drawing.Point(8, 150)
        Me.DriveLabel.Name = "c_DriveLabel"
        Me.DriveLabel.Text = "Drives:"
        '
        'DriveListBox
        '
        Me.DriveListBox.CheckOnClick = True
        Me.DriveListBox.Location = New System.Drawing.Point(100, 148)
        Me.DriveListBox.Name = "c_Drives"
        Me.DriveListBox.Size = New System.Drawing.Size(210, 94)
        Me.DriveListBox.TabIndex = 8
        '
        'ProfilesButton
        '
        Me.ProfilesButton.Location = New System.Drawing.Point(154, 254)
        Me.ProfilesButton.Name = "c_Profiles"
        Me.ProfilesButton.Size = New System.Drawing.Size(75, 23)
        Me.ProfilesButton.TabIndex = 9
        Me.ProfilesButton.Text = "Profiles..."
        Me.ProfilesButton.UseVisualStyleBackColor = True
        '
        'ConnectButton
        '
        Me.ConnectButton.Location = New System.Drawing.Point(235, 254)
        Me.ConnectButton.Name = "c_Connect"
        Me.ConnectButton.Size = New System.Drawing.Size(75, 23)
        Me.ConnectButton.TabIndex = 10
        Me.ConnectButton.Text = "Connect"
        Me.ConnectButton.UseVisualStyleBackColor = True
        '
        'MainForm
        '
        Me.AcceptButton = Me.ConnectButton
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(321, 286)
        Me.Controls.Add(Me.ServerLabel)
        Me.Controls.Add(Me.ServerTextBox)
        Me.Controls.Add(Me.ExecutableLabel)
        Me.Controls.Add(Me.ExecutableTextBox)
        Me.Controls.Add(Me.FileLabel)
        Me.Controls.Add(Me.FileTextBox)
        Me.Controls.Add(Me.ConsoleCheckBox)
        Me.Controls.Add(Me.ReconnectCheckBox)
        Me.Controls.Add(Me.SpanCheckBox)
        Me.Controls.Add(Me.ResolutionLabel)
        Me.Controls.Add(Me.ResolutionComboBox)
        Me.Controls.Add(Me.DriveLabel)
        Me.Controls.Add(Me.DriveListBox)
        Me.Controls.Add(Me.ProfilesButton)
        Me.Controls.Add(Me.ConnectButton)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ServerLabel As HighQualityLabel
    Friend WithEvents ServerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExecutableLabel As HighQualityLabel
    Friend WithEvents ExecutableTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FileLabel As HighQualityLabel
    Friend WithEvents FileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ConsoleCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ReconnectCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SpanCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ResolutionLabel As HighQualityLabel
    Friend WithEvents ResolutionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents DriveLabel As HighQualityLabel
    Friend WithEvents DriveListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents ProfilesButton As System.Windows.Forms.Button
    Friend WithEvents ConnectButton As System.Windows.Forms.Button
End Class
