''' <summary>
''' Wraps a native handle; the constructor rejects IntPtr.Zero with ArgumentNullException, so Handle
''' only ever returns a nonzero value.
''' </summary>
Friend NotInheritable Class HandleHolder

    Private _handle As IntPtr

    Friend Sub New(ByVal value As IntPtr)

        If value = IntPtr.Zero Then
            Throw New ArgumentNullException(StringResources.GetString(-425392673))
        End If

        _handle = value

    End Sub

    Public Function Handle() As IntPtr
        Return _handle
    End Function

End Class
