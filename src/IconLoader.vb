Imports System.Runtime.InteropServices

''' <summary>
''' The Windows functions the program calls.
''' </summary>
Friend NotInheritable Class IconLoader

    ''' <summary>
    ''' Sequential and built of six IntPtr fields, so it takes the PROCESS_BASIC_INFORMATION layout
    ''' at the process's own pointer size: 24 bytes in a 32-bit process, 48 in a 64-bit one. Pass
    ''' Marshal.SizeOf of it as the length.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Friend Structure ProcessBasicInformation
        Friend ExitStatus As IntPtr
        Friend PebBaseAddress As IntPtr
        Friend AffinityMask As IntPtr
        Friend BasePriority As IntPtr
        Friend UniqueProcessId As IntPtr
        ''' <summary>
        ''' The id of the process that created this one.
        ''' </summary>
        Friend InheritedFromUniqueProcessId As IntPtr
    End Structure

    ''' <summary>
    ''' Returns an NTSTATUS, which is 0 on success and negative on failure.
    ''' </summary>
    <DllImport("ntdll.dll")>
    Friend Shared Function NtQueryInformationProcess(ByVal processHandle As IntPtr, ByVal processInformationClass As UInteger, ByRef processInformation As ProcessBasicInformation, ByVal processInformationLength As Integer, ByRef returnLength As UInteger) As Integer
    End Function

    ''' <summary>
    ''' Returns IntPtr.Zero on failure, with the cause in Marshal.GetLastWin32Error; a handle it
    ''' opens is closed with CloseHandle.
    ''' </summary>
    <DllImport("kernel32.dll", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Friend Shared Function OpenEvent(ByVal desiredAccess As UInteger, ByVal inheritHandle As Boolean, ByVal name As String) As IntPtr
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Friend Shared Function SetEvent(ByVal eventHandle As IntPtr) As Boolean
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Friend Shared Function CloseHandle(ByVal handle As IntPtr) As Boolean
    End Function

    <DllImport("shell32.dll", CharSet:=CharSet.Unicode)>
    Friend Shared Function ExtractAssociatedIcon(ByVal instance As IntPtr, ByVal iconPath As Text.StringBuilder, ByRef iconIndex As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Copies at most maxCount minus 1 characters plus a terminator, so the builder's capacity must
    ''' be at least maxCount; returns the count copied.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Unicode)>
    Friend Shared Function GetWindowText(ByVal windowHandle As IntPtr, ByVal text As Text.StringBuilder, ByVal maxCount As Integer) As Integer
    End Function

    ''' <summary>
    ''' Returns the window's thread id and puts its process id in processId.
    ''' </summary>
    <DllImport("user32.dll")>
    Friend Shared Function GetWindowThreadProcessId(ByVal windowHandle As IntPtr, ByRef processId As Integer) As Integer
    End Function

    <DllImport("user32.dll")>
    Friend Shared Function SetWindowPos(ByVal windowHandle As IntPtr, ByVal insertAfter As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal flags As UInteger) As Boolean
    End Function

End Class
