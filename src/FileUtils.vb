Option Compare Text

#Region "Klassen"

Module FileUtils

    Friend Enum PathCheckResult
        Invalid = 0
        Exists = 1
        Missing = 2
    End Enum

    ''' <summary>
    ''' On Exists, the caller's path is replaced with its full form.
    ''' </summary>
    Friend Function ResolveFilePath(ByRef path As String) As PathCheckResult

        ' Constructing FileInfo throws on a malformed path, so such a path is reported as Invalid
        ' before any existence check.
        Try
            Dim checkInfo As New IO.FileInfo(path)
        Catch
            Return PathCheckResult.Invalid
        End Try

        If IO.File.Exists(path) Then
            With My.Computer.FileSystem
                path = .GetFileInfo(path).FullName()

                Dim truepath As String = Nothing
                Try
                    Dim spt() As String = Split(path, ":", -1, CompareMethod.Text)
                    ' This rebuilds the path from the upper-cased drive letter, resolving again
                    ' after each colon-separated part. A path without a colon has no drive letter
                    ' and is kept, as is the plain full path on any failure.
                    If spt.Length > 1 Then truepath = Left(.GetDriveInfo(path).Name.ToUpper, 1)
                    For i As Integer = 1 To spt.Length - 1
                        truepath = truepath & ":"c & spt(i)
                        truepath = .GetFileInfo(truepath).FullName()
                    Next
                Catch
                End Try

                If truepath <> Nothing Then
                    path = truepath
                End If
            End With

            Return PathCheckResult.Exists
        Else
            Return PathCheckResult.Missing
        End If
    End Function

    ''' <summary>
    ''' Returns False only when the check or the creation throws. An existing file is left
    ''' untouched.
    ''' </summary>
    Friend Function CreateFileIfMissing(ByVal path As String) As Boolean
        Try
            If My.Computer.FileSystem.FileExists(path) = False Then
                IO.File.Create(path).Close()
            End If
        Catch
            Return False
        End Try
        Return True
    End Function

End Module

#End Region
