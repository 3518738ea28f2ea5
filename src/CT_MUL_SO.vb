' Lists rows returned by a stored procedure for one class code in a grid with a leading tick
' column. The user picks the class by typing, from a popup list or from a dialog, then prints a
' report or opens a purchase-order form for the ticked rows. Param(0) carries the class code:
' every way of choosing a class writes it there and then calls MyLoadData, which passes it to the
' procedure. The first load (AR-SO-LOAD) can also fill the report list and class boxes and format
' the grid, while later reloads use AR-SO-REFRESH. KeyEnterPress keeps the Leave handler from
' validating while the Enter popup is open, and CTRL records which box opened it.
Imports CustomClass
Imports CustomClass.CustomModule
Imports Lib2
Public Class CT_MUL_SO
    Public Sub New()
        InitializeComponent()
        ' Param must exist before Load because MyLoadData reads Param(0); a caller can add a class
        ' code before showing the form to open it on that class, since MyLoadData adds an empty
        ' code only when the list is empty.
        Param = New List(Of Object)()

    End Sub
    Sub MyLoadData(ByVal P2 As String)
        Try
            With Me
                If Param.Count = 0 Then
                    Param.Add("")
                End If
                Dim table As DataTable
                Dim dsa As DataSet = GetProcedure("AME_PRO_LOAD_CT_TTM_CLA_LOC", "P1", Param(0), "P2", P2, "P3", Custom_Client)
                ' The clone has the schema but no rows, so column 0 can still be retyped to
                ' Boolean before the source rows are imported, which makes the grid show it as
                ' check boxes.
                table = dsa.Tables(0).Clone
                table.Rows.Clear()
                table.Columns(0).DataType = GetType(Boolean)
                Call (From dr As DataRow In dsa.Tables(0).Rows).ToList.ForEach(Sub(ByVal dr As DataRow)
                                                                                                      table.ImportRow(dr)
                                                                                                  End Sub)
                DGV1.DataSource = table
                If P2 = "AR-SO-LOAD" Then
                    ' The report list is bound only when Custom_Client is set; M_PRINT returns
                    ' early when C_REP has no selection.
                    If Custom_Client <> "" Then
                        C_REP.ValueMember = "var_id"
                        C_REP.DisplayMember = "var_name"
                        C_REP.DataSource = dsa.Tables(1)
                    End If

                    ' Row 0 of table 2 holds the class code, name and description, in that order.
                    If dsa.Tables(2).Rows.Count > 0 Then
                        T_CLA.Text = dsa.Tables(2)(0)(0)
                        T_CLA_NAME.Text = dsa.Tables(2)(0)(1)
                        T_DESC.Text = dsa.Tables(2)(0)(2)
                    End If
                    ' Column 0 becomes a narrow, fixed tick column, and every later column is made
                    ' read-only, so the tick is the only editable cell.
                    .DGV1.Columns(0).Name = ""
                    .DGV1.Columns(0).HeaderText = ""
                    .DGV1.Columns(0).Width = 50
                    .DGV1.Columns(0).Resizable = DataGridViewTriState.[False]
                    Call (From r As DataGridViewColumn In DGV1.Columns Where r.Index > 0 Select r).ToList.ForEach(Sub(ByVal r As DataGridViewColumn)
                                                                                                                                                    r.ReadOnly = True
                                                                                                                                                    DGV1.AutoResizeColumn(r.Index)
                                                                                                                                                End Sub)

                    ' The last column takes the remaining width and uses a Khmer font.
                    .DGV1.Columns(.DGV1.ColumnCount - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
                    .DGV1.Columns(.DGV1.ColumnCount - 1).DefaultCellStyle.Font = New Font("Khmer OS System", 8.25, FontStyle.Regular)

                End If
                ' Check boxes hosted as child controls of the grid, not the cell values, are
                ' cleared on every load.
                Call (From c As Control In DGV1.Controls Where TypeOf c Is CheckBox).ToList.ForEach(Sub(ByVal c As Control)
                                                                                                                             TryCast(c, CheckBox).Checked = False
                                                                                                                         End Sub)
            End With
        Catch ex As Exception
            Loading_Message(MSG_TYPE.Critical_Error, MSG_KEY.Err_0_NR_1, ex.Message)
        End Try
    End Sub
    Sub MyRefresh()
        ' Looks up the typed code among active classes (tin_inactive null or 0). Example: 'C01'
        ' found fills the three boxes and sets Param(0) to 'C01'; an unknown code clears them and
        ' sets Param(0) to an empty string before reloading.
        Dim dtb As DataTable = GetTable("ame_mt_cla T1", "T1.var_id, COALESCE(T1.var_name, '') AS `var_name`, COALESCE(T1.var_desc, '') AS `var_desc`", Nothing, New Object() {"T1.var_id", "=", T_CLA.Text.Trim, "AND", "COALESCE(T1.tin_inactive, 0)", "=", 0}, Nothing, Nothing)
        If dtb.Rows.Count > 0 Then
            T_CLA.Text = dtb(0)(0)
            T_CLA_NAME.Text = dtb(0)(1)
            T_DESC.Text = dtb(0)(2)
        Else
            ' Clearing a non-empty T_CLA raises TextChanged, which re-enters MyRefresh with an
            ' empty code before this call reaches MyLoadData.
            T_CLA.Text = ""
            T_CLA_NAME.Text = ""
            T_DESC.Text = ""
        End If
        Param(0) = T_CLA.Text.Trim
        MyLoadData("AR-SO-REFRESH")
    End Sub
    Sub CT_MUL_SO_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        MyIcon(Me)
        ' Places the form at the top edge of its container.
        Top = 0
        MyLoadData("AR-SO-LOAD")
    End Sub

    Sub MyMenu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles M_PO.Click, M_CLOSE.Click, M_PRINT.Click
        If sender Is M_PRINT Then
            ' EndEdit commits a tick still being edited so the query below sees it; the
            ' description box is then saved to the class record.
            DGV1.EndEdit()
            UpdateTable("ame_mt_cla T1", New Object() {"T1.var_id", "=", T_CLA.Text.Trim}, New Object() {"T1.var_desc", T_DESC.Text.TrimEnd})
            With New Rep1.CrystalView With {.Name = Me.Name}
                ' The viewer is created before this check, so with no report selected the method
                ' returns without showing it.
                If C_REP.SelectedIndex <> -1 Then
                    .RepPath = Application.StartupPath & "\File\RPT\CUSTOM\" & C_REP.SelectedValue
                Else
                    Exit Sub
                End If
                ' Collects the column 1 value of each ticked row.
                Dim list As List(Of String) = (From r As DataGridViewRow In DGV1.Rows Where ToBoolean(r.Cells(0).Value) Select NullOK(r.Cells(1).Value)).ToList

                .Value.Add(T_CLA.Text.Trim)
                ' Example: ticked keys A and B give A','B with no outer quotes, unlike the M_PO
                ' path below.
                .Value.Add(String.Join("','", list))
                .Value.Add(K_DESC.Checked)
                If Not Modal Then
                    .MdiParent = F
                End If
                .BringToFront()
                .Show()
            End With
        ElseIf sender Is M_PO Then
            ' Setting DialogResult closes a form shown with ShowDialog and returns OK to its
            ' caller.
            If M_PO.Text = "Done" Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                ' A True result from MyPermission stops the action, so True means blocked.
                If MyPermission(FrmRep.Frm, Permission.[New], "CT_VEN_PO") = True Then
                    Exit Sub
                End If
                ' Any open CT_VEN_PO child is closed and disposed so only the new one with these
                ' parameters remains.
                Dim childForm As Form = GetChild("CT_VEN_PO", "CT_VEN_PO")
                If IsNothing(childForm) = False Then
                    childForm.Close()
                    childForm.Dispose()
                End If
                Dim poForm As New CT_VEN_PO
                With poForm
                    .MyNew()
                    .Param.Add(T_CLA.Text.Trim)
                    ' Same ticked keys as printing, but wrapped in quotes: A and B give 'A','B'.
                    .Param.Add("'" & String.Join("','", (From r As DataGridViewRow In DGV1.Rows Where ToBoolean(r.Cells(0).Value) Select NullOK(r.Cells(1).Value)).ToList) & "'")
                    .BringToFront()
                    .MdiParent = F
                    .Show()
                    .WindowState = FormWindowState.Maximized
                    .Focus()
                End With
            End If
        Else
            ' The remaining sender is M_CLOSE.
            Me.Close()
        End If
    End Sub
    Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles B_CLA.Click
        Try
            If sender Is B_CLA Then
                ' The dialog lists classes filtered by the current text; on OK its first selected
                ' row fills the boxes and reloads the grid, as the popup path does.
                With New DIALOG
                    .Pro_ProcedureName = "AME_PRO_DIALOG_MT_CLA"
                    .Pro_Param.Add(T_CLA.Text.Trim)
                    .Pro_Param.Add("TRUE")
                    .ShowDialog()
                    If .DialogResult = Windows.Forms.DialogResult.OK Then
                        With .dgv.SelectedRows(0)
                            T_CLA.Text = .Cells(0).Value
                            T_CLA_NAME.Text = NullOK(.Cells(1).Value)
                            T_DESC.Text = NullOK(.Cells(2).Value)
                            Param(0) = .Cells(0).Value
                            MyLoadData("AR-SO-REFRESH")
                        End With
                    End If
                    ' The dialog is disposed whether or not it returned OK.
                    .Dispose()
                End With
            End If
        Catch ex As Exception
            Loading_Message(MSG_TYPE.Critical_Error, MSG_KEY.Err_0_NR_1, ex.Message)

        End Try
    End Sub

    Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles T_CLA.KeyPress
        Try
            If e.KeyChar = ChrW(Keys.Enter) Then
                ' Set before the popup takes focus so T_CLA_Leave skips MyRefresh; it is reset
                ' after the popup is handled.
                KeyEnterPress = True
                Dim xLeft As Integer = sender.Left
                ' The popup is hosted as a child control, overlapping the text box bottom by one
                ' pixel and stretching to the right edge of DGV1.
                Dim frmShow As New SHOW With {
                    .TopLevel = False,
                    .Pro_TextBox = sender,
                    .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right,
                    .Location = New Point(xLeft, sender.Bottom - 1),
                    .Width = DGV1.Right - xLeft}
                Dim dgv As CustomDataGridView = TryCast(frmShow.Controls("dgv"), CustomDataGridView)
                AddHandler frmShow.FormClosing, AddressOf Temp_Form_Closing
                AddHandler dgv.CellDoubleClick, AddressOf Temp_GridView_CellDoubleClick
                AddHandler dgv.KeyDown, AddressOf Temp_GridView_KeyDown
                If sender Is T_CLA Then
                    CTRL = CTRL_KEYPRESS.T_CLA
                    frmShow.Pro_ProcedureName = "AME_PRO_DIALOG_MT_CLA"
                    frmShow.Pro_Param.Add(T_CLA.Text.Trim)
                    frmShow.Pro_Param.Add("TRUE")
                End If
                With frmShow
                    Me.Controls.Add(frmShow)
                    .BringToFront()
                    .Show()
                    .DGV.Focus()
                    ' Zero rows closes the popup with a warning, exactly one row is picked
                    ' automatically, and more rows wait for the user.
                    Select Case .DGV.RowCount
                        Case 0
                            .Close()
                            Loading_Message(MSG_TYPE.Warning, MSG_KEY.Err_No_Record)
                        Case 1
                            DoubleClick_KeyPress(dgv)
                    End Select
                End With
                KeyEnterPress = False
            End If
        Catch ex As Exception
            Loading_Message(MSG_TYPE.Critical_Error, MSG_KEY.Err_0_NR_1, ex.Message)
        End Try
    End Sub

    Dim KeyEnterPress As Boolean
    Sub T_CLA_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles T_CLA.Leave
        ' Validates a typed code on an ordinary leave, not while the Enter popup is taking focus.
        If Not KeyEnterPress And T_CLA.TextLength > 0 Then
            MyRefresh()
        End If

    End Sub
    Sub T_CLA_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles T_CLA.TextChanged
        ' Emptying the box reloads the grid with an empty class code.
        If T_CLA.TextLength = 0 Then
            MyRefresh()
        End If

    End Sub



    Sub DGV1_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGV1.CellDoubleClick
        ' Header double-clicks report RowIndex -1 and are ignored.
        If e.RowIndex <> -1 Then
            If MyPermission(FrmRep.Frm, Permission.Ability, "AR_SO") = True Then Exit Sub
            ' An already open AR_SO form is reused rather than created again.
            Dim childForm As Form = GetChild("AR_SO", "AR_SO")
            Dim soForm As AR_SO
            If IsNothing(childForm) Then
                soForm = New AR_SO
            Else
                soForm = DirectCast(childForm, AR_SO)
            End If
            With soForm
                .BringToFront()
                .MdiParent = F
                .Show()
                ' The index is taken from the current cell's row, column 1, in ame_ar_so and
                ' stored in ARR_INDEX before B_N is clicked, after the form is shown.
                ARR_INDEX(OFFSET.AR_SO) = INDEX_NUM("ame_ar_so", NullOK(DGV1.Rows(DGV1.CurrentCell.RowIndex).Cells(1).Value), "")
                .B_N.PerformClick()
            End With
        End If
    End Sub

    ''' <summary>
    ''' CTRL tells the shared popup handlers which text box opened the popup and should be filled.
    ''' </summary>
    Enum CTRL_KEYPRESS
        T_CLA
    End Enum
    Dim CTRL As CTRL_KEYPRESS
    Sub Temp_GridView_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)

        ' Both indices must be non-negative, so header and row-header clicks are ignored.
        If e.RowIndex <> -1 And e.ColumnIndex <> -1 Then
            DoubleClick_KeyPress(sender)
        End If
    End Sub
    Sub Temp_GridView_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Select Case e.KeyCode
            Case Keys.Enter
                DoubleClick_KeyPress(sender)
        End Select
    End Sub
    Sub Temp_Form_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs)
        ' Focus returns to the text box that opened the popup, or otherwise to the main grid.
        Select Case CTRL
            Case CTRL_KEYPRESS.T_CLA
                T_CLA.Focus()
            Case Else
                DGV1.Focus()
                DGV1.Select()

        End Select
    End Sub
    Sub DoubleClick_KeyPress(ByVal sender As Object)
        ' The popup is found by the key "SHOW" among this form's controls.
        Dim childform As Form = TryCast(Me.Controls("SHOW"), Form)
        Dim dgv As CustomDataGridView = TryCast(sender, CustomDataGridView)
        ' Only the first selected row is used; with no selection nothing changes and the popup
        ' stays open.
        If dgv.SelectedRows.Count > 0 Then
            With dgv.SelectedRows(0)
                Select Case CTRL
                    Case CTRL_KEYPRESS.T_CLA
                        T_CLA.Text = .Cells(0).Value
                        T_CLA_NAME.Text = NullOK(.Cells(1).Value)
                        T_DESC.Text = NullOK(.Cells(2).Value)
                        Param(0) = .Cells(0).Value
                        MyLoadData("AR-SO-REFRESH")
                        ' Closing raises FormClosing, so Temp_Form_Closing puts focus back on
                        ' T_CLA.
                        childform.Close()
                End Select

            End With
        End If
    End Sub
    ''' <summary>
    ''' Param(0) is the class code sent as P1 to the load procedure.
    ''' </summary>
    Public Property Param As List(Of Object)
End Class
