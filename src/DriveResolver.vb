Friend NotInheritable Class DriveResolver

    Private ReadOnly _drive As IO.DriveInfo

    Private Sub New(ByVal name As String)
        _drive = New IO.DriveInfo(name)
    End Sub

    Friend Shared Function ForDrive(ByVal name As String) As DriveResolver
        Return New DriveResolver(name)
    End Function

    ''' <summary>
    ''' The drive's label and letter, as "Label (C:)".
    ''' </summary>
    Friend Function ResolveName() As String
        Return _drive.VolumeLabel & " (" & Left(_drive.Name, 2) & ")"
    End Function

End Class
