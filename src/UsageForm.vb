''' <summary>
''' The usage window: a plain dialog with an OK button.
''' </summary>
Friend NotInheritable Class UsageForm
    Inherits BaseForm

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub UsageForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Text = RemoteDesktopPlus._RemoteDesktopPlus.ApplicationTitle
    End Sub

End Class
