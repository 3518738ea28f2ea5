''' <summary>
''' Stand-in for the report renderer, which is not rebuilt here: a form that shows the report file it was
''' given (RepPath) and the values passed to the report.
''' </summary>
Public Class CrystalView
    Inherits Form
    Property RepPath As String
    Property Value As New List(Of Object)

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Text = "Report"
        Controls.Add(New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .Text = RepPath & vbCrLf & String.Join(vbCrLf, Value)})
    End Sub
End Class
