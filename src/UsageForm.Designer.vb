<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UsageForm
    Inherits BaseForm

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OkButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'OkButton
        '
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(120, 70)
        Me.OkButton.Name = "OK_Button"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 0
        Me.OkButton.Text = "OK"
        '
        'UsageForm
        '
        Me.AcceptButton = Me.OkButton
        Me.CancelButton = Me.OkButton
        Me.ClientSize = New System.Drawing.Size(314, 102)
        Me.Controls.Add(Me.OkButton)
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UsageForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OkButton As System.Windows.Forms.Button
End Class
