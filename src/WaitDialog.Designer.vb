<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WaitDialog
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
        Me.StatusLabel2 = New System.Windows.Forms.Label
        Me.CancelButton2 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'StatusLabel2
        '
        Me.StatusLabel2.BackColor = System.Drawing.SystemColors.Control
        Me.StatusLabel2.Location = New System.Drawing.Point(0, 0)
        Me.StatusLabel2.Name = "c_StatusLabel"
        Me.StatusLabel2.Size = New System.Drawing.Size(241, 20)
        Me.StatusLabel2.TabIndex = 0
        Me.StatusLabel2.Text = "Connecting..."
        Me.StatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CancelButton2
        '
        Me.CancelButton2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton2.Location = New System.Drawing.Point(83, 26)
        Me.CancelButton2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 6)
        Me.CancelButton2.Name = "Cancel_Button"
        Me.CancelButton2.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton2.TabIndex = 1
        Me.CancelButton2.Text = "Cancel"
        Me.CancelButton2.UseVisualStyleBackColor = True
        Me.CancelButton2.Visible = False
        '
        'WaitDialog
        '
        Me.AcceptButton = Me.CancelButton2
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CancelButton2
        Me.ClientSize = New System.Drawing.Size(241, 56)
        Me.ControlBox = False
        Me.Controls.Add(Me.CancelButton2)
        Me.Controls.Add(Me.StatusLabel2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WaitDialog"
        Me.Opacity = 0.0R
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "."
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents StatusLabel2 As System.Windows.Forms.Label
    Friend WithEvents CancelButton2 As System.Windows.Forms.Button
End Class
