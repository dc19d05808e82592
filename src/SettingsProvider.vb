''' <summary>
''' Returns the application's default settings instance for callers in this project.
''' </summary>
<Global.Microsoft.VisualBasic.HideModuleName()>
<Global.System.Diagnostics.DebuggerNonUserCode()>
Friend Module SettingsProvider

    Friend Function GetSettings() As My.MySettings
        Return My.MySettings.Default
    End Function

End Module
