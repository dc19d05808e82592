Option Compare Text

Friend NotInheritable Class Notifier

    Friend Enum NoticeLevel
        Debug = 0
        Information = 1
    End Enum

    ''' <summary>
    ''' Adds an error to the messages that ApplyArgument shows at its end.
    ''' </summary>
    Friend Shared Sub Show(ByVal message As String, ByVal arg As String)
        My.Forms.MainForm.Profile.Messages.Add(ItemFormatter.Format(message, ItemFormatter.ItemFormatStyle.Markup, arg, 0))
    End Sub

    ''' <summary>
    ''' Logs a line when logging is on; Debug lines only with verbose logging.
    ''' </summary>
    Friend Shared Sub Show(ByVal level As NoticeLevel, ByVal text As String, ByVal arg As String)
        With My.Forms.MainForm.Profile
            If Not .LoggingEnabled OrElse (level = NoticeLevel.Debug AndAlso Not .VerboseLogging) Then Return
            Dim line As String = ItemFormatter.Format(text, ItemFormatter.ItemFormatStyle.None, arg, 0)
            .RegistryLog.Add(line)
            If .LogFilePath <> Nothing AndAlso FileUtils.CreateFileIfMissing(.LogFilePath) Then
                IO.File.AppendAllText(.LogFilePath, line & Environment.NewLine)
            End If
        End With
    End Sub

End Class
