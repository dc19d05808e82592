' Fills the main form's profile with the machine's drives and works out which of them to check in
' the drive list. LoadDriveList builds the entries according to OsVersion and lets a local-machine
' setting override the profile's drive setting. It then parses that setting in two passes: the
' first adds letters by drive type, by drive name, or for the all-drives and default markers, and
' the second removes letters written as a bare drive. AddMatchingDrives serves the first pass, and
' the list box is filled last and checked only in custom mode.
Option Compare Text

Imports RemoteDesktopPlus._RemoteDesktopPlus

'''<summary>
'''Fügt alle Drives der Liste hinzu. Danach wird überprüft, welche in der Liste anzuhaken sind.
'''</summary>
Module DriveSelection

    ''' <summary>
    ''' Adds the letter of each listed drive whose type name matches, compared case-insensitively
    ''' under Option Compare Text, and skips letters already selected so repeated groups add no
    ''' duplicates.
    ''' </summary>
    Friend Sub AddMatchingDrives(ByVal driveType As String)
        With My.Forms.MainForm.Profile
            For Each entry As DriveEntry In .Drives
                If entry.TypeName = driveType AndAlso Not .SelectedDrives.Contains(entry.Letter) Then
                    .SelectedDrives.Add(entry.Letter)
                End If
            Next
        End With
    End Sub

    Friend Sub LoadDriveList()
        Dim drives As List(Of DriveEntry) = My.Forms.MainForm.Profile.Drives
        Dim version As Double = OsVersion
        If version >= 7 Then
            For Each drive As IO.DriveInfo In My.Computer.FileSystem.Drives
                Dim displayName As String = Nothing
                Dim resolver As DriveResolver = DriveResolver.ForDrive(drive.Name)
                ' The first two characters of the drive name, such as "C:", stay as the display
                ' name when resolving fails.
                displayName = Left(drive.Name, 2)
                Try
                    displayName = resolver.ResolveName()
                Catch
                End Try

                Dim laufwerk As New DriveEntry
                laufwerk.Letter = Left(drive.Name, 2)
                laufwerk.TypeName = drive.DriveType.ToString()
                laufwerk.DisplayName = displayName
                drives.Add(laufwerk)
            Next
            ' A marker entry for checking all drives is appended after the real drives.
            drives.Add(New DriveEntry With {.Letter = ItemFormatter.Format("CheckAllDrives", ItemFormatStyle.None, Nothing, 0), .TypeName = "CheckAllDrives", .DisplayName = StringResources.GetString(-425362818)})
        ElseIf version >= 6 Then
            For Each drive As IO.DriveInfo In My.Computer.FileSystem.Drives
                Dim laufwerk As New DriveEntry
                laufwerk.Letter = Left(drive.Name, 2)
                laufwerk.TypeName = drive.DriveType.ToString()
                laufwerk.DisplayName = Left(drive.Name, 2)
                drives.Add(laufwerk)
            Next
            drives.Add(New DriveEntry With {.Letter = ItemFormatter.Format("CheckAllDrives", ItemFormatStyle.None, Nothing, 0), .TypeName = "CheckAllDrives", .DisplayName = StringResources.GetString(-425362818)})
        Else
            ' Below version 6 the list holds only this single default entry.
            drives.Add(New DriveEntry With {.Letter = "1-Default", .TypeName = StringResources.GetString(-425363051), .DisplayName = "2-Default"})
        End If

        Dim machineSetting As String = CommandLineProcessor.LookupInstallPath(StringResources.GetString(-425363057), Nothing, ConfigScope.LocalMachine)
        ' Under Option Compare Text a null and an empty string both equal Nothing, so either
        ' leaves the profile's own setting in force; any other value forces custom mode and locks
        ' the list box.
        If machineSetting <> Nothing Then
            My.Forms.MainForm.Profile.DriveSetting = machineSetting
            My.Forms.MainForm.Profile.Mode = DriveMode.Custom
            My.Forms.MainForm.DriveListBox.Enabled = False
        End If

        If OsVersion >= 6 Then
            Dim selectedDrives As List(Of String) = My.Forms.MainForm.Profile.SelectedDrives
            Dim parts() As String = Split(My.Forms.MainForm.Profile.DriveSetting, "|", -1, CompareMethod.Text)
            For Each part As String In parts
                If part <> Nothing Then
                    Select Case part
                        Case "DriveBinCrawler"
                            AddMatchingDrives("DriveBinCrawler")
                        Case "DriveChangePushButton"
                            AddMatchingDrives("DriveChangePushButton")
                        Case "DrivePlusAddPushButton"
                            AddMatchingDrives("DrivePlusAddPushButton")
                        Case "driveexplorer"
                            AddMatchingDrives(StringResources.GetString(-425362947))
                        ' The default marker replaces everything selected so far and ends the
                        ' first pass, so later parts are ignored.
                        Case "2-Default"
                            selectedDrives.Clear()
                            selectedDrives.Add("2-Default")
                            Exit For
                        Case "CheckAllDrives"
                            selectedDrives.Add(ItemFormatter.Format("CheckAllDrives", ItemFormatStyle.None, Nothing, 0))
                        Case Else
                            ' A three-character part, a drive name such as "d:\", adds its letter
                            ' upper-cased only if it is not selected yet and some listed drive has
                            ' that letter.
                            If part Like "???" Then
                                If Not selectedDrives.Contains(Left(part.ToUpper, 2)) Then
                                    For Each drive As DriveEntry In My.Forms.MainForm.Profile.Drives
                                        If drive.Letter = Left(part, 2) Then
                                            selectedDrives.Add(Left(part.ToUpper, 2))
                                        End If
                                    Next
                                End If
                            End If
                    End Select
                End If
            Next
            ' The second pass runs after all additions, so a part such as "d:" removes D: even
            ' when a type group above added it; for example "DriveBinCrawler|d:" adds every drive
            ' of that type and then drops D:.
            Dim secondPassParts() As String = Split(My.Forms.MainForm.Profile.DriveSetting, "|", -1, CompareMethod.Text)
            For Each part As String In secondPassParts
                If part <> Nothing Then
                    If part Like "?:" Then
                        ' Selected letters are stored upper-cased and List.Remove compares
                        ' exactly, so the part is upper-cased before removal.
                        My.Forms.MainForm.Profile.SelectedDrives.Remove(Right(part.ToUpper, 2))
                    End If
                End If
            Next
        End If
        Dim driveListBox As CheckedListBox = My.Forms.MainForm.DriveListBox
        'Drives anzeigen
        For Each entry As DriveEntry In My.Forms.MainForm.Profile.Drives
            driveListBox.Items.Add(ItemFormatter.Format(entry.Letter, ItemFormatStyle.None, Nothing, 0))
        Next
        ' Checks are set only in custom mode; the default marker checks every item, otherwise each
        ' selected letter that appears as an item is checked at its index.
        If My.Forms.MainForm.Profile.Mode = DriveMode.Custom Then
            If My.Forms.MainForm.Profile.SelectedDrives.Contains("2-Default") Then
                For c = 0 To driveListBox.Items.Count - 1
                    driveListBox.SetItemChecked(c, True)
                Next
            Else
                For Each letter As String In My.Forms.MainForm.Profile.SelectedDrives
                    If driveListBox.Items.Contains(letter) Then driveListBox.SetItemChecked(driveListBox.Items.IndexOf(letter), True)
                Next
            End If
        End If
    End Sub

End Module
