''' <summary>
''' A DataGridView with row numbers, a lookup button (att_Button) on the current cell of the ShowButtonIndex
''' columns, and a tick box in the header of a Boolean first column that ticks every row.
''' </summary>
Public Class CustomDataGridView
    Inherits DataGridView
    Property IsDisplayRowNumber As Boolean
    Property IsNumberDoubleIndex As Integer() = {}
    Property IsNumberDoubleFormatIndex As String() = {}
    Property IsNumberIntegerIndex As Integer() = {}
    Property IsNumberIntegerFormatIndex As String() = {}
    Property ShowButton As Boolean
    Property ShowButtonImage As Image
    Property ShowButtonIndex As Integer() = {}
    Public ReadOnly att_Button As New Button With {.Visible = False, .FlatStyle = FlatStyle.Flat, .TabStop = False, .Cursor = Cursors.Hand}

    Sub New()
        Controls.Add(att_Button)
    End Sub
    Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)
        MyBase.OnCurrentCellChanged(e)
        Dim cell As DataGridViewCell = CurrentCell
        att_Button.Visible = ShowButton AndAlso cell IsNot Nothing AndAlso ShowButtonIndex.Contains(cell.ColumnIndex)
        If att_Button.Visible Then
            Dim r As Rectangle = GetCellDisplayRectangle(cell.ColumnIndex, cell.RowIndex, False)
            att_Button.Image = ShowButtonImage
            att_Button.Tag = cell.OwningColumn.Name
            att_Button.SetBounds(r.Right - r.Height, r.Top, r.Height, r.Height)
        End If
    End Sub
    Protected Overrides Sub OnEditingControlShowing(ByVal e As DataGridViewEditingControlShowingEventArgs)
        e.Control.Tag = CurrentCell.OwningColumn.Name
        MyBase.OnEditingControlShowing(e)
    End Sub
    Protected Overrides Sub OnCellContentClick(ByVal e As DataGridViewCellEventArgs)
        MyBase.OnCellContentClick(e)
        ' A tick (click or Space) counts at once, not only when the cell is left; Mono marks no cell dirty for it.
        If TypeOf CurrentCell Is DataGridViewCheckBoxCell Then EndEdit()
    End Sub
    Protected Overrides Sub OnCellValidating(ByVal e As DataGridViewCellValidatingEventArgs)
        ' Under Mono the form's active control is the editing box, and when the box goes at the end of the edit
        ' the focus passes to the form's first control: the grid takes it first.
        If EditingControl IsNot Nothing AndAlso EditingControl.Focused Then Focus()
        MyBase.OnCellValidating(e)
    End Sub
    ''' <summary>
    ''' Mono sets the values of Rows.Add(values) on a row already in the grid, raising CellValueChanged for each
    ''' cell; as under .NET, adding a row raises none.
    ''' </summary>
    Dim MyAdding As Boolean
    Protected Overrides Function CreateRowsInstance() As DataGridViewRowCollection
        Return New MyRowCollection(Me)
    End Function
    Class MyRowCollection
        Inherits DataGridViewRowCollection
        Sub New(ByVal p_grid As DataGridView)
            MyBase.New(p_grid)
        End Sub
        Public Overloads Overrides Function Add(ByVal ParamArray values As Object()) As Integer
            Dim grid As CustomDataGridView = DataGridView
            grid.MyAdding = True
            Try
                Return MyBase.Add(values)
            Finally
                grid.MyAdding = False
            End Try
        End Function
    End Class
    Protected Overrides Sub OnCellValueChanged(ByVal e As DataGridViewCellEventArgs)
        If MyAdding Then Exit Sub
        ' A bound row takes the value at once, so that its table (Select, Update) sees it.
        If e.RowIndex >= 0 Then TryCast(Rows(e.RowIndex).DataBoundItem, DataRowView)?.EndEdit()
        MyBase.OnCellValueChanged(e)
    End Sub
    Protected Overrides Sub OnRowPostPaint(ByVal e As DataGridViewRowPostPaintEventArgs)
        MyBase.OnRowPostPaint(e)
        If IsDisplayRowNumber Then TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString, Font, New Rectangle(e.RowBounds.Left, e.RowBounds.Top, RowHeadersWidth, e.RowBounds.Height), ForeColor)
    End Sub
    ''' <summary>
    ''' Mono rebuilds the bound columns for every new DataSource; a column for the same field takes the layout
    ''' the forms set on the one it replaces, as the kept column has it under .NET.
    ''' </summary>
    ReadOnly MyLayout As New Dictionary(Of String, DataGridViewColumn)
    Protected Overrides Sub OnColumnRemoved(ByVal e As DataGridViewColumnEventArgs)
        If e.Column.DataPropertyName <> "" Then MyLayout(e.Column.DataPropertyName) = e.Column
        MyBase.OnColumnRemoved(e)
    End Sub
    Protected Overrides Sub OnColumnAdded(ByVal e As DataGridViewColumnEventArgs)
        Dim old As DataGridViewColumn = Nothing
        If MyLayout.TryGetValue(e.Column.DataPropertyName, old) Then
            With e.Column
                .Name = old.Name : .HeaderText = old.HeaderText : .ReadOnly = old.ReadOnly : .SortMode = old.SortMode
                .Resizable = old.Resizable : .Width = old.Width : .AutoSizeMode = old.AutoSizeMode : .DefaultCellStyle = old.DefaultCellStyle
            End With
        End If
        MyBase.OnColumnAdded(e)
    End Sub
    Protected Overrides Sub OnBindingContextChanged(ByVal e As EventArgs)
        ' Mono rebinds a grid without DataSource too when its form first makes a BindingContext (the first list
        ' bound in it), ending its edit and moving its current cell to the first row.
        If DataSource IsNot Nothing Then MyBase.OnBindingContextChanged(e)
    End Sub
    Protected Overrides Sub OnDataBindingComplete(ByVal e As DataGridViewBindingCompleteEventArgs)
        MyBase.OnDataBindingComplete(e)
        If ColumnCount > 0 AndAlso TypeOf Columns(0) Is DataGridViewCheckBoxColumn AndAlso Not Controls.OfType(Of CheckBox).Any Then
            Dim box As New CheckBox With {.Size = New Size(14, 14), .Location = New Point(RowHeadersWidth + 4, 5)}
            AddHandler box.Click, AddressOf MyCheckAll
            Controls.Add(box)
        End If
    End Sub
    Sub MyCheckAll(ByVal sender As Object, ByVal e As EventArgs)
        EndEdit()
        For Each r As DataGridViewRow In Rows
            If Not r.IsNewRow Then r.Cells(0).Value = CType(sender, CheckBox).Checked
        Next
    End Sub
End Class

Public Class MyTableLayoutPanel
    Inherits TableLayoutPanel
End Class
