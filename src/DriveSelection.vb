Option Compare Text

Imports RemoteDesktopPlus._RemoteDesktopPlus

'''<summary>
'''Fügt alle Drives der Liste hinzu. Danach wird überprüft, welche in der Liste anzuhaken sind.
'''</summary>
Module DriveSelection

    ''' <summary>
    ''' Selects the letter of every listed drive whose type name equals driveType. Letters already
    ''' selected are skipped, so repeated calls add no duplicates.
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
        Dim _AcitveListbox As List(Of DriveEntry) = My.Forms.MainForm.Profile.Drives
        Dim _ActiveVersion As Double = OsVersion
        ' Version 7 and above ask the resolver for a display name. Version 6 shows only the
        ' letter. Older systems get a single default entry.
        If _ActiveVersion >= 7 Then
            For Each _MydriveAktive As IO.DriveInfo In My.Computer.FileSystem.Drives
                Dim _OnlyToGetPlatform As String = Nothing
                Dim _Execute As DriveResolver = DriveResolver.ForDrive(_MydriveAktive.Name)
                ' The two-character letter, for example "C:" from "C:\", remains the display name
                ' when ResolveName throws.
                _OnlyToGetPlatform = Left(_MydriveAktive.Name, 2)
                Try
                    _OnlyToGetPlatform = _Execute.ResolveName()
                Catch
                End Try

                Dim laufwerk As New DriveEntry
                laufwerk.Letter = Left(_MydriveAktive.Name, 2)
                laufwerk.TypeName = _MydriveAktive.DriveType.ToString()
                laufwerk.DisplayName = _OnlyToGetPlatform
                _AcitveListbox.Add(laufwerk)
            Next
            ' The all-drives entry is appended after the real drives, so it is listed last.
            _AcitveListbox.Add(New DriveEntry With {.Letter = ItemFormatter.Format("CheckAllDrives", ItemFormatStyle.None, Nothing, 0), .TypeName = "CheckAllDrives", .DisplayName = StringResources.GetString(-425362818)})
        ElseIf _ActiveVersion >= 6 Then
            For Each _MydriveAktive As IO.DriveInfo In My.Computer.FileSystem.Drives
                Dim laufwerk As New DriveEntry
                laufwerk.Letter = Left(_MydriveAktive.Name, 2)
                laufwerk.TypeName = _MydriveAktive.DriveType.ToString()
                laufwerk.DisplayName = Left(_MydriveAktive.Name, 2)
                _AcitveListbox.Add(laufwerk)
            Next
            _AcitveListbox.Add(New DriveEntry With {.Letter = ItemFormatter.Format("CheckAllDrives", ItemFormatStyle.None, Nothing, 0), .TypeName = "CheckAllDrives", .DisplayName = StringResources.GetString(-425362818)})
        Else
            _AcitveListbox.Add(New DriveEntry With {.Letter = "1-Default", .TypeName = StringResources.GetString(-425363051), .DisplayName = "2-Default"})
        End If
        _AcitveListbox = Nothing

        ' A value found in machine scope replaces the saved setting, forces custom mode and
        ' disables the list so the user cannot change it.
        Dim _Adddefaultneu As String = CommandLineProcessor.LookupInstallPath(StringResources.GetString(-425363057), Nothing, ConfigScope.LocalMachine)
        If _Adddefaultneu <> Nothing Then
            My.Forms.MainForm.Profile.DriveSetting = _Adddefaultneu
            My.Forms.MainForm.Profile.Mode = DriveMode.Custom
            My.Forms.MainForm.DriveListBox.Enabled = False
        End If

        If OsVersion >= 6 Then
            Dim _AddNeueListeMit As List(Of String) = My.Forms.MainForm.Profile.SelectedDrives
            ' DriveSetting is pipe-separated. Empty parts from doubled or trailing separators are
            ' skipped below.
            Dim _WriteBack() As String = Split(My.Forms.MainForm.Profile.DriveSetting, "|", -1, CompareMethod.Text)
            For Each _ASearch As String In _WriteBack
                If _ASearch <> Nothing Then
                    Select Case _ASearch
                        Case "DriveBinCrawler"
                            AddMatchingDrives("DriveBinCrawler")
                        Case "DriveChangePushButton"
                            AddMatchingDrives("DriveChangePushButton")
                        Case "DrivePlusAddPushButton"
                            AddMatchingDrives("DrivePlusAddPushButton")
                        Case "driveexplorer"
                            AddMatchingDrives(StringResources.GetString(-425362947))
                        Case "2-Default"
                            ' The default marker discards everything selected so far and ends
                            ' parsing.
                            _AddNeueListeMit.Clear()
                            _AddNeueListeMit.Add("2-Default")
                            Exit For
                        Case "CheckAllDrives"
                            _AddNeueListeMit.Add(ItemFormatter.Format("CheckAllDrives", ItemFormatStyle.None, Nothing, 0))
                        Case Else
                            ' A three-character part, a drive name such as "d:\", adds its letter
                            ' upper-cased only if it is not selected yet and some listed drive has
                            ' that letter.
                            If _ASearch Like "???" Then
                                If Not _AddNeueListeMit.Contains(Left(_ASearch.ToUpper, 2)) Then
                                    For Each drive As DriveEntry In My.Forms.MainForm.Profile.Drives
                                        If drive.Letter = Left(_ASearch, 2) Then
                                            _AddNeueListeMit.Add(Left(_ASearch.ToUpper, 2))
                                        End If
                                    Next
                                End If
                            End If
                    End Select
                End If
            Next
            _AddNeueListeMit = Nothing
            ' This second pass runs after all additions, so a two-character part such as "d:"
            ' removes "D:" even if an earlier part selected it.
            Dim _WriteBack3() As String = Split(My.Forms.MainForm.Profile.DriveSetting, "|", -1, CompareMethod.Text)
            For Each _ASearch As String In _WriteBack3
                If _ASearch <> Nothing Then
                    ' With Option Compare Text this match and the Remove key ignore the case of
                    ' the setting.
                    If _ASearch Like "?:" Then
                        My.Forms.MainForm.Profile.SelectedDrives.Remove(Right(_ASearch.ToUpper, 2))
                    End If
                End If
            Next
        End If
        Dim ListBoxen As CheckedListBox = My.Forms.MainForm.DriveListBox
        'Drives anzeigen
        For Each entry As DriveEntry In My.Forms.MainForm.Profile.Drives
            ListBoxen.Items.Add(ItemFormatter.Format(entry.Letter, ItemFormatStyle.None, Nothing, 0))
        Next
        If My.Forms.MainForm.Profile.Mode = DriveMode.Custom Then
            ' In custom mode the default marker checks every item. Otherwise only items whose text
            ' equals a selected entry are checked.
            If My.Forms.MainForm.Profile.SelectedDrives.Contains("2-Default") Then
                For c = 0 To ListBoxen.Items.Count - 1
                    ListBoxen.SetItemChecked(c, True)
                Next
            Else
                For Each g As String In My.Forms.MainForm.Profile.SelectedDrives
                    If ListBoxen.Items.Contains(g) Then ListBoxen.SetItemChecked(ListBoxen.Items.IndexOf(g), True)
                Next
            End If
        End If
        ListBoxen = Nothing
    End Sub

End Module
