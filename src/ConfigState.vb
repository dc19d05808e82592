''' <summary>
''' Holds a toast action, an integer index and a link string together.
''' </summary>
Friend NotInheritable Class ConfigState

    Friend Property Action() As ToastNotification.ToastAction
    Friend Property Index2() As Integer
    Friend Property Link() As String

End Class
