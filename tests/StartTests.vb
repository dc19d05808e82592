Imports RemoteDesktopPlus._RemoteDesktopPlus

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    <Fact>
    Public Sub StartAppliesWholeArgumentSwitchesToTheMainWindow()
        My.Forms.MainForm = Nothing
        Dim checkedBoxes As String = Nothing
        AddHandler My.Forms.MainForm.Shown, Sub(sender, e)
                                                With My.Forms.MainForm
                                                    checkedBoxes = .ReconnectCheckBox.Checked & .SpanCheckBox.Checked & .ConsoleCheckBox.Checked & .ResolutionComboBox.SelectedIndex
                                                    .Close()
                                                End With
                                            End Sub
        Main({"-425367513-425373006-425365573-425373006-425365661-425373006-425367493"})
        Assert.Equal("TrueTrueTrue2", checkedBoxes)
    End Sub

End Class
