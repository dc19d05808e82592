' Stand-in for the remote desktop client program, a host program that can't be had here. It opens
' a window named after the argument it was given (the connection file or the server) and stays
' until that window is closed.
Module Client

    Sub Main(ByVal args() As String)
        Application.Run(New Form With {.Text = String.Join(" ", args)})
    End Sub

End Module
