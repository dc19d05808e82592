Imports System.Runtime.InteropServices

''' <summary>
''' Watches the client process that Connect started.
''' </summary>
Module ConnectionMonitor

    Private _processId As Integer = -1

    Private Delegate Function EnumWindowsProc(ByVal windowHandle As IntPtr, ByVal data As IntPtr) As Boolean

    <DllImport("user32.dll")>
    Private Function EnumWindows(ByVal callback As EnumWindowsProc, ByVal data As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' The top-level windows.
    ''' </summary>
    Friend Function GetTopLevelWindows() As List(Of IntPtr)
        Dim windows As New List(Of IntPtr)
        EnumWindows(Function(windowHandle, data)
                        windows.Add(windowHandle)
                        Return True
                    End Function, IntPtr.Zero)
        Return windows
    End Function

    ''' <summary>
    ''' Watches the given process from now on; -1 watches none.
    ''' </summary>
    Friend Sub Reset(ByVal processId As Integer)
        _processId = processId
    End Sub

    ''' <summary>
    ''' True once the watched client shows its window or has ended.
    ''' </summary>
    Friend Function IsClientReady() As Boolean
        If _processId = -1 Then Return False
        Try
            Using client As Process = Process.GetProcessById(_processId)
                Return client.HasExited OrElse client.MainWindowHandle <> IntPtr.Zero
            End Using
        Catch ex As ArgumentException
            ' The process is gone.
            Return True
        End Try
    End Function

End Module
