Module LayoutHelper

    ''' <summary>
    ''' Puts the form's text and each control's text through ItemFormatter.Format.
    ''' </summary>
    Friend Sub ApplyStyle(ByVal form As Control, ByVal style As ItemFormatter.ItemFormatStyle)
        form.Text = ItemFormatter.Format(form.Text, style, Nothing, 0)
        For Each child As Control In form.Controls
            ApplyStyle(child, style)
        Next
    End Sub

    ''' <summary>
    ''' The screen chosen by Profile.MonitorIndex (from 1), else the primary screen.
    ''' </summary>
    Friend Function TargetScreen() As Screen
        Dim index As Integer = My.Forms.MainForm.Profile.MonitorIndex
        If index >= 1 AndAlso index <= Screen.AllScreens.Length Then
            Return Screen.AllScreens(index - 1)
        End If
        Return Screen.PrimaryScreen
    End Function

End Module
