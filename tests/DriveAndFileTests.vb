Imports RemoteDesktopPlus._RemoteDesktopPlus

Public Class DriveAndFileTests

    Public Sub New()
        ResetProgram()
    End Sub

    <Fact>
    Public Sub AddMatchingDrivesSelectsOneTypeWithoutDuplicates()
        With My.Forms.MainForm.Profile
            .Drives.Add(New DriveEntry With {.Letter = "C:", .TypeName = "Fixed"})
            .Drives.Add(New DriveEntry With {.Letter = "D:", .TypeName = "CDRom"})
            .Drives.Add(New DriveEntry With {.Letter = "E:", .TypeName = "Fixed"})
            ' Calling AddMatchingDrives twice with the same type keeps each letter once. The CDRom
            ' drive is left out, and the order follows the Drives list.
            DriveSelection.AddMatchingDrives("Fixed")
            DriveSelection.AddMatchingDrives("Fixed")
            Assert.Equal({"C:", "E:"}, .SelectedDrives)
        End With
    End Sub

    <Fact>
    Public Sub DriveListStopsAtTheRegistryReadOfAHiddenKeyRoot()
        ' LoadDriveList fills Profile.Drives before a registry read throws ArgumentException, so
        ' the list box gets no items.
        Assert.Throws(Of ArgumentException)(Sub() DriveSelection.LoadDriveList())
        Assert.NotEmpty(My.Forms.MainForm.Profile.Drives)
        Assert.Empty(My.Forms.MainForm.DriveListBox.Items)
    End Sub

    <Fact>
    Public Sub ResolveFilePathTellsExistingMissingAndInvalidPaths()
        Dim folder As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        IO.File.WriteAllText(IO.Path.Combine(folder, "args.txt"), String.Empty)
        Environment.CurrentDirectory = folder
        Dim path As String = "args.txt"
        ' ResolveFilePath takes the path ByRef and, for an existing relative name, writes back the
        ' full path under the current directory.
        Assert.Equal(FileUtils.PathCheckResult.Exists, FileUtils.ResolveFilePath(path))
        Assert.Equal(IO.Path.Combine(folder, "args.txt"), path)
        Assert.Equal(FileUtils.PathCheckResult.Missing, FileUtils.ResolveFilePath("missing.txt"))
        ' A single space counts as Invalid, not Missing.
        Assert.Equal(FileUtils.PathCheckResult.Invalid, FileUtils.ResolveFilePath(" "))
    End Sub

    <Theory>
    <InlineData("-425363758", "-425373170")>
    <InlineData("-425363728", "-425373178")>
    <InlineData("C:\Tools", "C:\Tools")>
    <InlineData("", "earlier")>
    Public Sub ReadRegistryEntryMapsSpellingsAndKeepsTheEarlierResultForEmpty(ByVal stored As String, ByVal expected As String)
        ' The value is written under HKEY_CURRENT_USER. ReadRegistryEntry is then given the full
        ' key path, including the root's name.
        Using key As Microsoft.Win32.RegistryKey = My.Computer.Registry.CurrentUser.CreateSubKey("Software\RegistryEntryTest")
            key.SetValue("Value", stored)
        End Using
        ' result starts as earlier, so an empty stored value shows up as that text left unchanged.
        ' Two stored spellings map to other values, and a plain path comes back as stored.
        Dim result As String = "earlier"
        ReadRegistryEntry("HKEY_CURRENT_USER\Software\RegistryEntryTest", "Value", result)
        Assert.Equal(expected, result)
    End Sub

    <Fact>
    Public Sub ParentProcessCheckIsFalseWithoutWindows()
        ' Where Windows is absent, the parent-process check returns False.
        Assert.False(NativeProcessChecks.CheckParentProcess())
    End Sub

End Class
