Module HistoryManager

    ''' <summary>
    ''' Makes the server names of a history file, one a line, the server box's completion list.
    ''' </summary>
    Friend Sub Load(ByVal file As String)
        If Not IO.File.Exists(file) Then Return
        With My.Forms.MainForm.ServerTextBox
            .AutoCompleteCustomSource.Clear()
            For Each line As String In IO.File.ReadAllLines(file)
                If Trim(line) <> Nothing Then .AutoCompleteCustomSource.Add(Trim(line))
            Next
            .AutoCompleteSource = AutoCompleteSource.CustomSource
            .AutoCompleteMode = AutoCompleteMode.SuggestAppend
        End With
    End Sub

End Module
