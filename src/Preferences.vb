Option Compare Text

Imports RemoteDesktopPlus._RemoteDesktopPlus

''' <summary>
''' The saved profiles are the subkeys of SettingsKey; the default profile is one of its values.
''' </summary>
Module Preferences

    Friend Function GetProfileCount() As Integer
        Return SettingsKey.SubKeyCount
    End Function

    Friend Sub SetDefaultProfile(ByVal name As String)
        SettingsKey.SetValue(StringResources.GetString(-425369214), name)
    End Sub

    Friend Function GetDefaultProfile() As String
        Return CStr(SettingsKey.GetValue(StringResources.GetString(-425369214), Nothing))
    End Function

End Module
