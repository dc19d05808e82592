' Password text box that answers window text requests only when its own Text property reads them.
' The getter raises a one-shot flag that WndProc consumes to pass a single WM_GETTEXT on; a
' SecureString is kept alongside and handed out as the same instance.
Option Compare Text

Imports System.Security

Friend NotInheritable Class SecurePasswordTextBox
    Inherits TextBox

    Private _textRequested As Boolean

    Private _securePassword As New SecureString

    Private Function IsTextRequested() As Boolean
        Return _textRequested
    End Function

    Private Sub SetTextRequested(ByVal value As Boolean)
        _textRequested = value
    End Sub

    Public Sub New()
        MyBase.New()
        Me.UseSystemPasswordChar = True
    End Sub

    Public Overrides Property Text() As String
        Get
            SetTextRequested(True)
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ' Null Nichts
            If value = Nothing Then
                ' Null or empty input is replaced by a resource string rather than stored as
                ' given.
                MyBase.Text = StringResources.GetString(-425393376)
            Else
                MyBase.Text = value
            End If
        End Set
    End Property

    Public Function GetSecurePassword() As SecureString
        Return _securePassword
    End Function

    Public Sub SetSecurePassword(ByVal value As SecureString)
        _securePassword = value
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        'WM_GETTEXT nur durchlassen, wenn der Text über die Eigenschaft gelesen wird
        If m.Msg = 13 Then
            ' Unflagged requests are dropped; clearing the flag first lets one message through per
            ' read.
            If IsTextRequested() Then
                SetTextRequested(False)
                MyBase.WndProc(m)
            End If
        Else
            MyBase.WndProc(m)
        End If
    End Sub

End Class
