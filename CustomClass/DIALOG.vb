''' <summary>
''' The modal lookup list: shows the rows of Pro_ProcedureName (Pro_Param sent as P1, P2...) and returns OK
''' with the row picked by double-click or Enter.
''' </summary>
Public Class DIALOG
    Inherits Form
    Property Pro_ProcedureName As String
    Property Pro_Param As New List(Of Object)
    ReadOnly Property DGV As New CustomDataGridView With {.Name = "dgv", .Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .RowHeadersWidth = 18}

    Sub New()
        Size = New Size(600, 400)
        StartPosition = FormStartPosition.CenterParent
        Text = "Search"
        Controls.Add(DGV)
        AddHandler DGV.CellDoubleClick, Sub(s, e) If e.RowIndex <> -1 Then MyPick()
    End Sub
    ''' <summary>
    ''' Enter picks the highlighted row before the grid can move down a row.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter AndAlso Modal Then MyPick() : Return True
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        DGV.DataSource = GetProcedure(Pro_ProcedureName, Pro_Param.SelectMany(Function(v, i) {"P" & (i + 1), v}).ToArray).Tables(0)
        If DGV.RowCount > 0 Then DGV.Rows(0).Selected = True
    End Sub
    Sub MyPick()
        If Modal AndAlso DGV.SelectedRows.Count > 0 Then DialogResult = DialogResult.OK
    End Sub
End Class

''' <summary>
''' The same list shown inside a form under a text box (TopLevel False, Name "SHOW"); the form that opens it
''' handles the pick, and Escape closes it.
''' </summary>
Public Class SHOW
    Inherits DIALOG
    Property Pro_TextBox As TextBox

    Sub New()
        Name = "SHOW"
        FormBorderStyle = FormBorderStyle.None
        Height = 250
    End Sub
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' A list opened from a grid cell's edit ends that edit, as the focus leaving the grid does under .NET.
        TryCast(Pro_TextBox, IDataGridViewEditingControl)?.EditingControlDataGridView.EndEdit()
        MyBase.OnLoad(e)
    End Sub
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Escape Then Close() : Return True
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
End Class
