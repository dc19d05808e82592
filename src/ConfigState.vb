''' <summary>
''' A plain record; the properties accept any value without checks.
''' </summary>
Friend NotInheritable Class ConfigState

    Friend Property Setting2() As ToastNotification.ToastAction
    Friend Property Index2() As Integer
    Friend Property Title2() As String

End Class
