''' <summary>
''' Lets the user cancel a pending operation: Escape or the cancel button sets the shared
''' ConnectionCancelled flag, closes the form and stops the update timer if it is running. Load sets
''' the application title, makes the cancel button the form's CancelButton only while that button is
''' visible, and pauses briefly. Every close, whatever caused it, calls ConnectionMonitor.Reset with
''' -1.
''' </summary>
Friend NotInheritable Class WaitDialog
    Inherits BaseForm

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub WaitDialog_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then
            CancelButton2_Click(Nothing, Nothing)
        End If

    End Sub

    Private Sub WaitDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        BringToFront()

        Text = RemoteDesktopPlus._RemoteDesktopPlus.ApplicationTitle

        If CancelButton2.Visible Then
            CancelButton = CancelButton2
        Else
            CancelButton = Nothing
        End If

        OsChecker.Pause(0.001)

    End Sub

    Private Sub CancelButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton2.Click

        RemoteDesktopPlus._RemoteDesktopPlus.ConnectionCancelled = True

        Close()

        If UpdateTimer.Timer.Enabled Then
            UpdateTimer.Timer.Stop()
        End If

    End Sub

    Private Sub WaitDialog_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ConnectionMonitor.Reset(-1)

    End Sub

End Class
