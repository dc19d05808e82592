' Checks whether the current process's parent matches a stored name and, if it does, signals a
' named event. CheckParentProcess gets the parent ID from NtQueryInformationProcess, matches
' either the parent's process name or the first dot-separated part of its main module's internal
' name, then calls SignalEvent with an event name chosen by OS major version. Text comparison
' makes these matches case-insensitive.
Option Compare Text

Imports System.Runtime.InteropServices

Module NativeProcessChecks

    Friend Function CheckParentProcess() As Boolean

        Try

            Dim basicInformation As IconLoader.ProcessBasicInformation = Nothing
            Dim ProcessHandle As IntPtr = Process.GetCurrentProcess.Handle
            ' Information class 0 asks for basic process information, whose
            ' InheritedFromUniqueProcessId field holds the parent's ID.
            Dim InformationClass As UInteger = 0
            Dim InformationLength As Integer = Marshal.SizeOf(basicInformation)
            Dim ReturnLength As UInteger = 0

            If IconLoader.NtQueryInformationProcess(ProcessHandle, InformationClass, basicInformation, InformationLength, ReturnLength) = 0 Then

                Using ParentProcess As Process = Process.GetProcessById(CInt(basicInformation.InheritedFromUniqueProcessId))

                    If ParentProcess.ProcessName = StringResources.GetString(-425363145) OrElse _
                        Split(ParentProcess.MainModule.FileVersionInfo.InternalName, ".", -1, CompareMethod.Text)(0) = StringResources.GetString(-425363145) Then

                        If Environment.OSVersion.Version.Major >= 6 Then
                            SignalEvent(StringResources.GetString(-425363164))
                        Else
                            SignalEvent(StringResources.GetString(-425363134))
                        End If

                        Return True

                    End If

                End Using
            End If
        Catch

        End Try

        Return False

    End Function

    Friend Sub SignalEvent(ByVal eventName As String)

        ' Access mask 2 is EVENT_MODIFY_STATE, enough to set the event; if no such event exists,
        ' nothing happens.
        Dim eventHandle As IntPtr = IconLoader.OpenEvent(2UI, False, eventName)

        If eventHandle <> IntPtr.Zero Then
            IconLoader.SetEvent(eventHandle)
            IconLoader.CloseHandle(eventHandle)
        End If

    End Sub

End Module
