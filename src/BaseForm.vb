''' <summary>
''' The base of the program's forms.
''' </summary>
Friend Class BaseForm
    Inherits Form
End Class
