''' <summary>
''' Watches the client while WaitDialog shows, and closes the dialog once the client is up or has
''' ended.
''' </summary>
Module UpdateTimer

    Friend WithEvents Timer As New System.Windows.Forms.Timer With {.Interval = 250}

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer.Tick
        With My.Forms.WaitDialog
            .Opacity = 1
            .CancelButton2.Visible = True
            If ConnectionMonitor.IsClientReady() Then
                Timer.Stop()
                .Close()
            End If
        End With
    End Sub

End Module
