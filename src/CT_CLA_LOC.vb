' Lets the user pick a class and edit which locations are linked to it, using two check-box grids:
' rows in DGV1 can be added, and rows in DGV2 are the ones saved for the class. The current class
' id lives in Param(0). Typing, leaving the box, the lookup button and the Enter popup all end in
' MyLoadData, which refills both grids from one stored procedure call. Rows move between the grids
' in memory only, and M_SAVE writes DGV2 back through the adapter built at form load.
' MyEnableAssign keeps the Add and Remove buttons in step with the check marks.
Imports CustomClass
Imports CustomClass.CustomModule

Public Class CT_CLA_LOC
#Region "Temporary Form"
    Enum CTRL_KEYPRESS
        T_CLA
    End Enum
    ''' <summary>
    ''' Records which text box opened the Enter popup, so the pick and close handlers know where to
    ''' write the result and where to return focus.
    ''' </summary>
    Dim CTRL As CTRL_KEYPRESS
#End Region
#Region "Temporary Variable"
    ''' <summary>
    ''' True while the Enter popup is being opened, so the Leave handler does not run a second
    ''' lookup when focus moves into the popup grid.
    ''' </summary>
    Dim KeyEnterPress As Boolean
    ''' <summary>
    ''' Param(0) holds the current class id and is sent as P1 to the load procedure.
    ''' </summary>
    Property Param As New List(Of Object)
    Dim Da() As MySql.Data.MySqlClient.MySqlDataAdapter
    Dim Ds As DataSet
#End Region
#Region "Temporary Procedure"
    ''' <summary>
    ''' P2 selects the mode. "CT-CLA-LOC-LOAD" also fills the class boxes from result table 2 and
    ''' formats the grid columns, while the refresh mode only reloads rows.
    ''' </summary>
    Sub MyLoadData(ByVal P2 As String)
        Try
            Dim LT_DATA As DataTable
            ' Param is public, so a caller may fill it before the form loads; otherwise an empty
            ' id is used.
            If Param.Count = 0 Then
                Param.Add("")
            End If
            Dim Ls_Ds As DataSet = GetProcedure("AME_PRO_LOAD_CT_TTM_CLA_LOC", "P1", Param(0), "P2", P2, "P3", Custom_Client)
            ' A column's DataType can only be changed while the table holds no rows, so the schema
            ' is cloned, emptied and retyped before the rows are imported.
            LT_DATA = Ls_Ds.Tables(0).Clone
            LT_DATA.Rows.Clear()
            LT_DATA.Columns(0).DataType = GetType(Boolean) 'ALLOW BOOLEAN
            Ls_Ds.Tables(0).Rows.Cast(Of DataRow).ToList.ForEach(Sub(r) LT_DATA.ImportRow(r))
            DGV1.DataSource = LT_DATA

            ' The second grid also takes table 0's schema, so both grids share one column layout
            ' and rows can be moved between them by ImportRow.
            LT_DATA = Ls_Ds.Tables(0).Clone
            LT_DATA.Rows.Clear()
            LT_DATA.Columns(0).DataType = GetType(Boolean) 'ALLOW BOOLEAN
            Ls_Ds.Tables(1).Rows.Cast(Of DataRow).ToList.ForEach(Sub(r) LT_DATA.ImportRow(r))
            DGV2.DataSource = LT_DATA

            If P2 = "CT-CLA-LOC-LOAD" Then
                If Ls_Ds.Tables(2).Rows.Count > 0 Then
                    T_CLA.Text = Ls_Ds.Tables(2)(0)(0) 'CODE
                    T_CLA_NAME.Text = Ls_Ds.Tables(2)(0)(1) 'NAME
                End If

                DGV1.Columns(0).Name = "" : DGV1.Columns(0).HeaderText = ""
                DGV2.Columns(0).Name = "" : DGV2.Columns(0).HeaderText = ""

                DGV1.Columns(0).Width = 50 : DGV1.Columns(0).Resizable = DataGridViewTriState.[False]
                DGV1.Columns(1).Width = 150
                DGV1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

                DGV2.Columns(0).Width = 50 : DGV2.Columns(0).Resizable = DataGridViewTriState.[False]
                DGV2.Columns(1).Width = 150
                DGV2.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

                DGV1.Columns.Cast(Of DataGridViewColumn).ToList.ForEach(Sub(c)
                                                                             c.SortMode = DataGridViewColumnSortMode.NotSortable
                                                                             ' Column 1 is locked against edits in both grids.
                                                                             If c.Index = 1 Then c.ReadOnly = True
                                                                         End Sub)
                DGV2.Columns.Cast(Of DataGridViewColumn).ToList.ForEach(Sub(c)
                                                                             c.SortMode = DataGridViewColumnSortMode.NotSortable
                                                                             If c.Index = 1 Then c.ReadOnly = True
                                                                         End Sub)
            End If
            MyEnableAssign()
            ' Any check boxes hosted inside the grids are reset after each load.
            DGV1.Controls.Cast(Of Control).Where(Function(c) TypeOf c Is CheckBox).ToList.ForEach(Sub(c) TryCast(c, CheckBox).Checked = False)
            DGV2.Controls.Cast(Of Control).Where(Function(c) TypeOf c Is CheckBox).ToList.ForEach(Sub(c) TryCast(c, CheckBox).Checked = False)
        Catch ex As Exception
            Loading_Message(MSG_TYPE.Critical_Error, MSG_KEY.Err_0_NR_1, ex.Message)
        End Try
    End Sub
    Sub MyRefresh()
        ' Checks the typed id against active classes only; an unknown or inactive id clears both
        ' boxes.
        Dim LT_RESULT As DataTable = GetTable("ame_mt_cla T1", "T1.var_id, COALESCE(T1.var_name, '') AS `var_name`, COALESCE(T1.var_desc, '') AS `var_desc`", Nothing,
                                  {"T1.var_id", "=", T_CLA.Text.Trim, "AND", "COALESCE(T1.tin_inactive, 0)", "=", 0}, Nothing, Nothing)
        If LT_RESULT.Rows.Count > 0 Then
            T_CLA.Text = LT_RESULT(0)(0)
            T_CLA_NAME.Text = LT_RESULT(0)(1)
        Else
            ' Clearing a non-empty box raises TextChanged, which runs MyRefresh again with the
            ' empty id before this call continues.
            T_CLA.Text = "" : T_CLA_NAME.Text = ""
        End If
        Param(0) = T_CLA.Text.Trim
        MyLoadData("CT-CLA-LOC-REFRESH")
    End Sub
    Sub MyEnableAssign()
        ' The buttons follow the count of checked rows: one checked row in DGV1 enables Add, and
        ' none disables it.
        Dim LI_CNT As Integer = DGV1.Rows.Cast(Of DataGridViewRow).Where(Function(r) ToBoolean(r.Cells(0).Value)).Count
        If LI_CNT > 0 Then
            B_ADD.Enabled = True
        Else
            B_ADD.Enabled = False
        End If

        LI_CNT = DGV2.Rows.Cast(Of DataGridViewRow).Where(Function(r) ToBoolean(r.Cells(0).Value)).Count
        If LI_CNT > 0 Then
            B_REMOVE.Enabled = True
        Else
            B_REMOVE.Enabled = False
        End If
    End Sub
#End Region
#Region "Form/Control"
    Sub CT_CLA_LOC_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Builds the adapter array and Ds that the save uses, so this must run before M_SAVE can
        ' work.
        Da = MySqlDataAdapter({"ame_mt_cla_loc"}, "MT_CLA_LOC", New String() {}, Ds)
        MyIcon(Me)
        Me.Top = 0
        MyLoadData("CT-CLA-LOC-LOAD")
    End Sub
    Sub M_SAVE_Click(sender As Object, e As EventArgs) Handles M_SAVE.Click, M_CLOSE.Click
        If sender Is M_SAVE Then
            ' Commits a cell still being edited, so its value is included in the rows written
            ' below.
            DGV2.EndEdit()
            ' Emptied first so each save rebuilds the link rows from the grid alone.
            Ds.Tables(0).Rows.Clear()

            ' Stops before anything is written when the class id is not an active class.
            If InvalidTextBoxDatabase(T_CLA, {"Class"}, "ame_mt_cla", "var_id", "var_id", "=", T_CLA.Text.Trim, "AND", "COALESCE(tin_inactive, 0)", "=", 0) Then Exit Sub
            Param(0) = T_CLA.Text.Trim
            ' Each DGV2 row becomes one link row of class id, column 1 and column 2. For example,
            ' three assigned rows under class id A give three rows, each starting with A.
            DGV2.Rows.Cast(Of DataGridViewRow).ToList.ForEach(Sub(r) Ds.Tables(0).Rows.Add(Param(0), r.Cells(1).Value, NullOK(r.Cells(2).Value)))
            ' The command builder generates the insert command Da(0) needs from its select
            ' command.
            Dim Cb As New MySql.Data.MySqlClient.MySqlCommandBuilder(Da(0))
            ' Existing links for the class are deleted before the inserts, so saving replaces the
            ' whole list. An empty DGV2 leaves the class with no locations. When the inserts fail,
            ' the old links stay.
            Try
                DeleteTableAndUpdate(Da(0), Ds.Tables(0), "ame_mt_cla_loc", "var_claid", "=", Param(0))
            Catch ex As Exception
                Loading_Message(MSG_TYPE.Critical_Error, MSG_KEY.Err_0_NR_1, ex.Message)
                Exit Sub
            End Try

            Loading_Message(MSG_TYPE.Success, MSG_KEY.Success_Save)
            ' On a form shown with ShowDialog, setting DialogResult closes it and reports OK to
            ' the caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            Me.Close()
        End If
    End Sub

    Sub B_ADD_Click(sender As Object, e As EventArgs) Handles B_ADD.Click, B_REMOVE.Click
        Dim DT_AVAILABLE As DataTable = TryCast(DGV1.DataSource, DataTable)
        Dim DT_ASSIGNED As DataTable = TryCast(DGV2.DataSource, DataTable)
        If sender Is B_ADD Then
            ' The matches are copied into a list first, so removing rows from the source table
            ' does not disturb the loop.
            Dim LI_SELECTED As List(Of DataRow) = DT_AVAILABLE.Select("`SELECT` = True").ToList
            LI_SELECTED.ForEach(Sub(r)
                                    ' Imported rows keep SELECT set to True, so they arrive
                                    ' checked in the target grid.
                                    DT_ASSIGNED.ImportRow(r)
                                    DT_AVAILABLE.Rows.Remove(r)
                                End Sub)
            DGV2.Focus()
        Else
            Dim LI_SELECTED As List(Of DataRow) = DT_ASSIGNED.Select("`SELECT` = True").ToList
            LI_SELECTED.ForEach(Sub(r)
                                    DT_AVAILABLE.ImportRow(r)
                                    DT_ASSIGNED.Rows.Remove(r)
                                End Sub)
            DGV1.Focus()
        End If
        Dim CB_DGV1 As CheckBox = DGV1.Controls.Cast(Of Control).Where(Function(c) TypeOf c Is CheckBox).FirstOrDefault
        If Not IsNothing(CB_DGV1) Then
            ' A grid's header box is ticked only when every row is checked and at least one row
            ' exists. For example, after two of three rows move from DGV1 into a DGV2 that held
            ' one unchecked row, DGV2 has 2 of 3 checked and DGV1 has 0 of 1, so both boxes are
            ' cleared.
            If DT_AVAILABLE.Select("`SELECT` = True").Count = DGV1.RowCount And DGV1.RowCount > 0 Then CB_DGV1.Checked = True Else CB_DGV1.Checked = False
        End If

        Dim CB_DGV2 As CheckBox = DGV2.Controls.Cast(Of Control).Where(Function(c) TypeOf c Is CheckBox).FirstOrDefault
        If Not IsNothing(CB_DGV2) Then
            If DT_ASSIGNED.Select("`SELECT` = True").Count = DGV2.RowCount And DGV2.RowCount > 0 Then CB_DGV2.Checked = True Else CB_DGV2.Checked = False
        End If
        MyEnableAssign()
    End Sub
    Sub DGV1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DGV1.CellValueChanged, DGV2.CellValueChanged
        ' A row or column index of -1 means a header cell, which holds no check value.
        If Not e.RowIndex = -1 And Not e.ColumnIndex = -1 Then
            MyEnableAssign()
        End If
    End Sub
    Sub T_CLA_Leave(sender As Object, e As EventArgs) Handles T_CLA.Leave
        ' Skipped while the Enter popup opens and for an empty box, which TextChanged already
        ' handles.
        If KeyEnterPress = False And T_CLA.TextLength > 0 Then
            MyRefresh()
        End If
    End Sub
    Sub T_CLA_TextChanged(sender As Object, e As EventArgs) Handles T_CLA.TextChanged
        ' Emptying the box clears the class name and reloads both grids for an empty id.
        If T_CLA.TextLength = 0 Then
            MyRefresh()
        End If
    End Sub
    Sub Button_Click(sender As Object, e As EventArgs) Handles B_CLA.Click
        Try
            If sender Is B_CLA Then
                With New DIALOG
                    .Pro_ProcedureName = "AME_PRO_DIALOG_MT_CLA"
                    ' The current text and "TRUE" are passed as the dialog procedure's parameters.
                    .Pro_Param.Add(T_CLA.Text.Trim)
                    .Pro_Param.Add("TRUE")
                    .ShowDialog()
                    If .DialogResult = Windows.Forms.DialogResult.OK Then
                        ' The first selected row supplies the id in cell 0 and the name in cell 1.
                        Dim row_Prt As DataGridViewRow = .DGV.SelectedRows(0)
                        T_CLA.Text = row_Prt.Cells(0).Value 'id
                        T_CLA_NAME.Text = NullOK(row_Prt.Cells(1).Value) 'name
                        Param(0) = row_Prt.Cells(0).Value
                        MyLoadData("CT-CLA-LOC-REFRESH")
                    End If
                    .Dispose()
                End With
            End If
        Catch ex As Exception
            Loading_Message(MSG_TYPE.Critical_Error, MSG_KEY.Err_0_NR_1, ex.Message)
        End Try
    End Sub
    Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles T_CLA.KeyPress
        Try
            ' Enter opens an inline lookup grid under the box instead of a separate dialog.
            If e.KeyChar = Chr(Keys.Enter) Then
                KeyEnterPress = True
                Dim loct As Integer = sender.Left
                Dim ls_show As New SHOW
                With ls_show
                    .TopLevel = False
                    .Pro_TextBox = sender
                    .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                    .Location = New Point(loct, sender.Bottom - 1)
                    ' The popup stretches from the text box's left edge to DGV1's right edge.
                    .Width = DGV1.Right - loct

                    Dim ls_dgv As CustomDataGridView = TryCast(.Controls.Item("dgv"), CustomDataGridView)
                    AddHandler .FormClosing, AddressOf Temp_Form_Closing
                    AddHandler ls_dgv.CellDoubleClick, AddressOf Temp_GridView_CellDoubleClick
                    AddHandler ls_dgv.KeyDown, AddressOf Temp_GridView_KeyDown

                    If sender Is T_CLA Then
                        CTRL = CTRL_KEYPRESS.T_CLA
                        .Pro_ProcedureName = "AME_PRO_DIALOG_MT_CLA"
                        .Pro_Param.Add(T_CLA.Text.Trim)
                        .Pro_Param.Add("TRUE")
                    End If

                    Me.Controls.Add(ls_show)
                    .BringToFront()
                    .Show()
                    ' Moving focus into the popup raises T_CLA.Leave while KeyEnterPress is still
                    ' True, so no refresh runs there.
                    .DGV.Focus()
                    ' With no matches the popup closes at once with a warning, and with exactly
                    ' one match that row is taken without waiting for the user.
                    Select Case .DGV.RowCount
                        Case 0
                            .Close()
                            Loading_Message(MSG_TYPE.Warning, MSG_KEY.Err_No_Record)
                        Case 1
                            DoubleClick_KeyPress(ls_dgv)
                    End Select
                End With
                ' Cleared here because the popup is shown without blocking, so this line runs as
                ' soon as the popup is up.
                KeyEnterPress = False
            End If
        Catch ex As Exception
            Loading_Message(MSG_TYPE.Critical_Error, MSG_KEY.Err_0_NR_1, ex.Message)
        End Try
    End Sub
    Sub Temp_GridView_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        If Not e.RowIndex = -1 And Not e.ColumnIndex = -1 Then
            DoubleClick_KeyPress(sender)
        End If
    End Sub
    Sub Temp_GridView_KeyDown(sender As Object, e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Enter : DoubleClick_KeyPress(sender)
        End Select
    End Sub
    Sub Temp_Form_Closing(sender As Object, e As FormClosingEventArgs)
        Select Case CTRL
            ' Returns focus to the text box that opened the popup.
            Case CTRL_KEYPRESS.T_CLA : T_CLA.Focus()
            Case Else : DGV1.Focus() : DGV1.Select()
        End Select
    End Sub
    Sub DoubleClick_KeyPress(sender As Object)
        ' Finds the popup among the form's controls by the name "SHOW" so it can be closed after a
        ' pick.
        Dim sh As Form = TryCast(Me.Controls("SHOW"), Form)
        With TryCast(sender, CustomDataGridView)
            If .SelectedRows.Count > 0 Then
                Dim row_Prt As DataGridViewRow = .SelectedRows(0)
                Select Case CTRL
                    Case CTRL_KEYPRESS.T_CLA
                        T_CLA.Text = row_Prt.Cells(0).Value 'id
                        T_CLA_NAME.Text = NullOK(row_Prt.Cells(1).Value) 'name
                        Param(0) = row_Prt.Cells(0).Value
                        MyLoadData("CT-CLA-LOC-REFRESH")
                        ' The popup is closed only after the grids reload for the chosen class.
                        sh.Close()
                End Select
            End If
        End With
    End Sub
#End Region
End Class
