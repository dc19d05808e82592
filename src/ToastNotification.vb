Imports System.Runtime.InteropServices

''' <summary>
''' The Windows task dialog (comctl32 TaskDialogIndirect), available on Windows 6 and later.
''' </summary>
Friend NotInheritable Class ToastNotification

    ''' <summary>
    ''' The dialog's buttons: OK for a plain alert, Yes and No for a question, Close for an alert
    ''' that ends the program.
    ''' </summary>
    Friend Enum ToastOption
        Modal = &H1
        YesNo = &H2 Or &H4
        BoxEx = &H20
    End Enum

    ''' <summary>
    ''' The main icon: App for an alert of the program (the error icon), Default for none, Info for
    ''' the information icon.
    ''' </summary>
    Friend Enum ToastBehavior
        [Default] = 0
        App = &HFFFE
        Info = &HFFFD
    End Enum

    ''' <summary>
    ''' Comando: a link of the dialog was clicked.
    ''' </summary>
    Friend Enum ToastAction
        Comando = 3
    End Enum

    Friend Delegate Function ToastCallback(ByVal sender As HandleHolder, ByVal e As ConfigState, ByVal data As Object) As Boolean

    Private Delegate Function TaskDialogCallback(ByVal windowHandle As IntPtr, ByVal notification As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr, ByVal referenceData As IntPtr) As Integer

    Private Const EnableHyperlinks As Integer = &H1
    Private Const UseMainIconHandle As Integer = &H2
    Private Const AllowDialogCancellation As Integer = &H8

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode, Pack:=1)>
    Private Structure TaskDialogConfig
        Friend Size As UInteger
        Friend ParentHandle As IntPtr
        Friend Instance As IntPtr
        Friend Flags As Integer
        Friend CommonButtons As Integer
        Friend WindowTitle As String
        Friend MainIcon As IntPtr
        Friend MainInstruction As String
        Friend Content As String
        Friend ButtonCount As UInteger
        Friend Buttons As IntPtr
        Friend DefaultButton As Integer
        Friend RadioButtonCount As UInteger
        Friend RadioButtons As IntPtr
        Friend DefaultRadioButton As Integer
        Friend VerificationText As String
        Friend ExpandedInformation As String
        Friend ExpandedControlText As String
        Friend CollapsedControlText As String
        Friend FooterIcon As IntPtr
        Friend Footer As String
        Friend Callback As TaskDialogCallback
        Friend CallbackData As IntPtr
        Friend Width As UInteger
    End Structure

    <DllImport("comctl32.dll", CharSet:=CharSet.Unicode)>
    Private Shared Function TaskDialogIndirect(ByRef config As TaskDialogConfig, ByRef button As Integer, ByRef radioButton As Integer, ByRef verificationChecked As Boolean) As Integer
    End Function

    Private _config As TaskDialogConfig
    Private _callback As ToastCallback

    ''' <summary>
    ''' True only where the task dialog exists: Windows 6 and later.
    ''' </summary>
    Friend Shared Function IsAvailable() As Boolean
        Return OsChecker.IsSupported()
    End Function

    Friend Sub SetButtons(ByVal buttons As ToastOption)
        _config.CommonButtons = buttons
    End Sub

    Friend Sub SetIcon(ByVal icon As ToastBehavior)
        _config.MainIcon = New IntPtr(icon)
        _config.Flags = _config.Flags And Not UseMainIconHandle
    End Sub

    Friend Sub SetIcon(ByVal icon As Icon)
        _config.MainIcon = icon.Handle
        _config.Flags = _config.Flags Or UseMainIconHandle
    End Sub

    ''' <summary>
    ''' Lets Escape and the close box end the dialog.
    ''' </summary>
    Friend Sub SetAllowCancel(ByVal allowCancel As Boolean)
        _config.Flags = If(allowCancel, _config.Flags Or AllowDialogCancellation, _config.Flags And Not AllowDialogCancellation)
    End Sub

    ''' <summary>
    ''' Lets the footer's link be clicked.
    ''' </summary>
    Friend Sub SetLinksEnabled(ByVal linksEnabled As Boolean)
        _config.Flags = If(linksEnabled, _config.Flags Or EnableHyperlinks, _config.Flags And Not EnableHyperlinks)
    End Sub

    Friend Sub SetDefaultButton(ByVal defaultButton As Integer)
        _config.DefaultButton = defaultButton
    End Sub

    Friend Sub SetCaption(ByVal caption As String)
        _config.WindowTitle = caption
    End Sub

    Friend Sub SetMessage(ByVal message As String)
        _config.Content = message
    End Sub

    Friend Sub SetDetails(ByVal details As String)
        _config.ExpandedInformation = details
    End Sub

    Friend Sub SetHelpLink(ByVal helpLink As String)
        If helpLink <> Nothing Then
            _config.Footer = "<a href=""" & helpLink & """>" & helpLink & "</a>"
        Else
            _config.Footer = Nothing
        End If
    End Sub

    Friend Sub SetCallback(ByVal callback As ToastCallback)
        _callback = callback
    End Sub

    ''' <summary>
    ''' Shows the dialog over the owner's handle and returns the button clicked (IDOK, IDYES, ...).
    ''' </summary>
    Friend Function Show(ByVal ownerHandle As IntPtr) As Integer
        _config.Size = CUInt(Marshal.SizeOf(GetType(TaskDialogConfig)))
        _config.ParentHandle = ownerHandle
        _config.Callback = AddressOf OnNotification
        Dim button, radioButton As Integer
        Dim verificationChecked As Boolean
        Marshal.ThrowExceptionForHR(TaskDialogIndirect(_config, button, radioButton, verificationChecked))
        Return button
    End Function

    ''' <summary>
    ''' A clicked link goes to the callback with the dialog's handle and the link; the callback's
    ''' True keeps the dialog open.
    ''' </summary>
    Private Function OnNotification(ByVal windowHandle As IntPtr, ByVal notification As UInteger, ByVal wParam As IntPtr, ByVal lParam As IntPtr, ByVal referenceData As IntPtr) As Integer
        If notification = ToastAction.Comando AndAlso _callback IsNot Nothing Then
            Dim state As New ConfigState With {.Action = ToastAction.Comando, .Link = Marshal.PtrToStringUni(lParam)}
            Return If(_callback(New HandleHolder(windowHandle), state, Nothing), 1, 0)
        End If
        Return 0
    End Function

End Class
