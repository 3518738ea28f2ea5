' Maintains a "po by vendor" record: one header row in ame_ar_so_1 and its detail lines in
' ame_ar_so_2, with the details shown as one tab per vendor, each tab holding an editable grid.
' Records are browsed through the shared MOVE_F/P/N/L helpers, which fill the header controls from
' the Field list; MyPagination then rebuilds the vendor tabs through MyPOByVendor. M_SAVE.Tag
' carries the mode: empty means the next save inserts and "SAVE" means it updates. Param(0) holds
' the class id and Param(1) a quoted id list that feeds the detail load. Grid cells are looked up
' through a modal DIALOG or an embedded SHOW form, and the CTRL field records which target a SHOW
' pick should fill.
Imports CustomClass
Imports CustomClass.CustomModule

Public Class CT_VEN_PO
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Param = New List(Of Object)
        ' The form opens read-only until New, Copy or navigation to a non-deleted record enables
        ' editing.
        MyEnable(False)
        ' Reads the decimal count used to round every quantity on this form; when no row comes
        ' back, P_DEC_QTY_FUN keeps its default of 0.
        Dim DSP_DEC As DataSet = GetProcedure("AME_PRO_LOAD_CUR_RATE_DEC", "P1", "DEC_FUN", "P2", "")
        If DSP_DEC.Tables(0).Rows.Count > 0 Then
            P_DEC_QTY_FUN = DSP_DEC.Tables(0).Rows(0).Item("int_qty")
        End If
        ' TableName, Field, OrderBy, Ctr and Cond configure the shared navigation helpers; the
        ' five Field expressions map by position onto the five controls in Ctr, so both lists must
        ' change together.
        TableName = "ame_ar_so_1 T1"
        OrderBy = "T1.var_id"
        Field = "T1.var_id, COALESCE(T1.var_claid, ''), COALESCE(T1.var_status, ''), COALESCE(T1.var_desc, ''), T1.dat_date"
        ' T_CLA is a hidden TextBox that is never placed on the form; it only receives var_claid
        ' during navigation so that MyPagination can copy it into Param(0).
        Ctr = New Control() {T_ID, T_CLA, L_STATUS, T_DESC, D_DATE}
        Cond = Nothing
        ' Da(0) and Ds.Tables(0) back the ame_ar_so_2 detail lines, and MyInsertDetail fills that
        ' table by column position.
        Da = MySqlDataAdapter(New String() {"ame_ar_so_2"}, "CT_VEN_PO", New String() {}, Ds)

    End Sub

    Sub CT_VEN_PO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MyIcon(Me)
        ' Param is empty unless the caller filled it before showing the form; the defaults give an
        ' empty class id and the quoted empty list "''" as the id filter for the first detail
        ' load.
        If Param.Count = 0 Then
            Param.Add("")
            Param.Add("''")
        End If
        ' P3 receives Param(1), an already quoted, comma-separated list such as 'A','B', which the
        ' procedure takes as it is.
        MyPOByVendor("CT-VEN-PO", Param(1))
    End Sub

    Sub MyEnable(ByVal p_enable As Boolean)
        EnableCtrl(p_enable, D_DATE, T_DESC)
        EnableCtrl(p_enable, M_SAVE, M_DELETE, M_PRINT, M_COPY, M_COPY_1, M_COPY_2, M_ATTACH, M_TEMPLATE)
    End Sub

    Sub MyClear()
        ' Only the header controls and the tabs are cleared; the tabs are removed without being
        ' disposed, unlike the rebuild in MyPOByVendor.
        ClearCtrl(New Control() {D_DATE, D_DATE, T_DESC, L_STATUS}, True)
        TC.Controls.Clear()
        If Param.Count > 0 Then
            Param(0) = ""
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the whole in-memory detail set from every vendor tab and writes it to ame_ar_so_2
    ''' under p_num; MySave calls it before the header insert or update.
    ''' </summary>
    Sub MyInsertDetail(ByVal p_num As String)
        ' The table is emptied first so that only the lines now in the grids are written.
        Ds.Tables(0).Rows.Clear()
        Dim iline As Integer = 1
        ' Pending cell edits are committed first; otherwise a value still being typed would be
        ' missing from the saved line.
        TC.Controls.Cast(Of Control).ToList.ForEach(Sub(T) TryCast(T.Controls(0), CustomDataGridView).EndEdit())
        TC.Controls.Cast(Of Control).ToList.ForEach(Sub(T As Control)
                                                        Dim DGV As CustomDataGridView = TryCast(T.Controls(0), CustomDataGridView)
                                                        DGV.Rows.Cast(Of DataGridViewRow).Where(Function(r) r.IsNewRow = False).ToList.ForEach(Sub(r)
                                                                                                                                                   ' The values follow the column order of the
                                                                                                                                                   ' ame_ar_so_2 table in Ds; the tab name supplies the
                                                                                                                                                   ' vendor id, because MyNewDataGridView names each
                                                                                                                                                   ' tab after its vendor id.
                                                                                                                                                   Ds.Tables(0).Rows.Add(p_num, iline, T.Name, r.Cells("Location ID").Value, r.Cells("Assembly ID").Value, r.Cells("Item ID").Value, _
                                                                                                                                                              r.Cells("Uom ID").Value, ToDouble(r.Cells("Table").Value, P_DEC_QTY_FUN), ToDouble(r.Cells("Qty Per Table").Value, P_DEC_QTY_FUN), ToDouble(r.Cells("Qty Order").Value, P_DEC_QTY_FUN), r.Cells("PO No").Value, r.Cells("PO Line No").Value)
                                                                                                                                                   iline += 1
                                                                                                                                               End Sub)
                                                    End Sub)
        Dim MysqlBd As New MySql.Data.MySqlClient.MySqlCommandBuilder(Da(0))
        ' All stored detail rows for this order are deleted before the rebuilt set is written, so
        ' a save replaces the lines rather than merging with them; when the writing fails, the
        ' stored lines stay.
        DeleteTableAndUpdate(Da(0), Ds.Tables(0), "ame_ar_so_2", "var_id", "=", p_num)
    End Sub

    ''' <summary>
    ''' Returning False means the extra check in MySave never stops a save.
    ''' </summary>
    Function MyAllow() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Switches to add mode: an empty M_SAVE.Tag and the "***NEW***" id make the next save insert,
    ''' and an index of -1 detaches the form from the navigator's current position.
    ''' </summary>
    Sub MyNew()
        MyEnable(True)
        MyClear()
        T_ID.Text = "***NEW***"
        M_SAVE.Tag = ""
        M_ATTACH.Image = Nothing
        ARR_INDEX(OFFSET.PO_BY_VENDOR) = -1
        ' Delete, Print, Copy 1 and Attach need a stored record, so they stay disabled until the
        ' first save.
        EnableCtrl(False, M_DELETE, M_PRINT, M_COPY_1, M_ATTACH)
    End Sub

    ''' <summary>
    ''' Saves in one of two modes chosen by M_SAVE.Tag. Both modes write the details before the
    ''' header and then reload the record through the B_N navigation handler.
    ''' </summary>
    Sub MySave()
        Try

            If M_SAVE.Tag = "" Then
                ' MyPermission returns True when the action is refused, so True exits.
                If MyPermission(FrmRep.Frm, Permission.Add, UCase(Me.Name)) = True Then
                    Exit Sub
                End If
            Else
                If MyPermission(FrmRep.Frm, Permission.Edit, UCase(Me.Name)) = True Then
                    Exit Sub
                End If
            End If
            If MyAllow() Then Exit Sub
            Dim P_ID As String = Nothing
            If M_SAVE.Tag = "" Then
                ' For an automatic id, AME_FUN_PREFIX is called with 0 for the existence check and
                ' with 1 for the id that is actually stored; a typed id is used as entered and
                ' rejected if it already exists.
                If UCase(T_ID.Text.Trim) = "***NEW***" Then
                    P_ID = GetFunction("AME_FUN_PREFIX", "P1", "CT-VEN-PO", "P2", 0)
                    If Exist("ame_ar_so_1", "var_id", New Object() {"var_id", "=", P_ID}, New String() {"po by vendor", P_ID}, True) Then Exit Sub
                    P_ID = GetFunction("AME_FUN_PREFIX", "P1", "CT-VEN-PO", "P2", 1)
                Else
                    P_ID = T_ID.Text.Trim
                    If Exist("ame_ar_so_1", "var_id", New Object() {"var_id", "=", P_ID}, New String() {"po by vendor", P_ID}, True) Then Exit Sub
                End If
                MyInsertDetail(P_ID)
                ' New headers always start as "Open"; dat_date combines the chosen day with the
                ' current clock time.
                InsertTable("ame_ar_so_1", "var_id", P_ID, "var_claid", Param(0), "var_status", "Open", "var_desc", T_DESC.Text.Trim, "var_create", UID, "dat_create", Now, "dat_date", D_DATE.Value.Date.Add(Now.TimeOfDay))
                ' From here on the form is in edit mode, so saving again updates this record
                ' instead of inserting a second one.
                M_SAVE.Tag = "SAVE"
                T_ID.Text = P_ID
                MyLog(ModuleType.JOB, ActionType.Add, T_ID.Text.Trim)
                Loading_Message(MSG_TYPE.Save, MSG_KEY.Save, "po by vendor", P_ID)
            Else
                P_ID = T_ID.Text.Trim
                ' In edit mode the record must still exist; if it does not, the save stops before
                ' any detail is rewritten.
                If Not Exist("ame_ar_so_1", "var_id", New Object() {"var_id", "=", P_ID}, New String() {}, False) Then Loading_Message(MSG_TYPE.Warning, MSG_KEY.Confirm_Record, "Job") : Exit Sub
                MyInsertDetail(P_ID)
                UpdateTable("ame_ar_so_1", New Object() {"var_id", "=", P_ID}, "var_claid", Param(0), _
                            "var_desc", T_DESC.Text.Trim, "var_modify", UID, "dat_modify", Now, "dat_date", D_DATE.Value.Date.Add(Now.TimeOfDay))
                MyLog(ModuleType.JOB, ActionType.Edit, T_ID.Text.Trim)
                Loading_Message(MSG_TYPE.Save, MSG_KEY.Edit, "po by vendor", P_ID)
            End If
            ' Points the shared navigation index at the saved id, and clicking B_N runs
            ' MyPagination_Click so that the header and tabs are reloaded from the database.
            ARR_INDEX(OFFSET.PO_BY_VENDOR) = INDEX_NUM("ame_ar_so_1", P_ID, "")
            B_N.PerformClick()

        Catch ex As Exception
            Loading_Message(MSG_TYPE.Error, MSG_KEY.Error, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Deletion is soft: the header stays in ame_ar_so_1 with status "Deleted" and its detail lines
    ''' are left untouched; MyPagination later shows such a record read-only.
    ''' </summary>
    Sub MyDelete()
        Try

            If MyPermission(FrmRep.Frm, Permission.Delete, UCase(Me.Name)) = True Then Exit Sub
            ' The record is checked through its var_status column; nothing happens for an unsaved
            ' "***NEW***" id or an unknown id.
            If Exist("ame_ar_so_1", "var_status", New Object() {"var_id", "=", T_ID.Text.Trim}, New String() {}, False) Then
                If Loading_Message(MSG_TYPE.Confirm, MSG_KEY.Confirm_DeleteRecord, "po by vendor", T_ID.Text.Trim) Then
                    UpdateTable("ame_ar_so_1", New Object() {"var_id", "=", T_ID.Text.Trim}, "var_status", "Deleted", "var_modify", UID, "dat_modify", Now)
                    MyLog(ModuleType.JOB, ActionType.Delete, T_ID.Text.Trim)
                    Loading_Message(MSG_TYPE.Save, MSG_KEY.Delete, "po by vendor", T_ID.Text.Trim)
                    ARR_INDEX(OFFSET.PO_BY_VENDOR) = INDEX_NUM("ame_ar_so_1", T_ID.Text.Trim, "")
                    B_N.PerformClick()
                End If
            End If

        Catch ex As Exception
            Loading_Message(MSG_TYPE.Error, MSG_KEY.Error, ex.Message)
        End Try
    End Sub

    Sub MyPrint()
        If MyPermission(FrmRep.Frm, Permission.Print, UCase(Me.Name)) = True Then Exit Sub
    End Sub

    ''' <summary>
    ''' Keeps the current header and grid contents and only switches to add mode, so the next save
    ''' stores them as a new record.
    ''' </summary>
    Sub MyCopy1()
        T_ID.Text = "***NEW***"
        M_SAVE.Tag = ""
        ARR_INDEX(OFFSET.PO_BY_VENDOR) = -1
        MyEnable(True)
        EnableCtrl(False, M_DELETE, M_PRINT, M_COPY_1, M_ATTACH)
    End Sub

    ''' <summary>
    ''' Loads another record's header and details from a lookup, then puts the form back on the id
    ''' it had before, or into add mode, so that saving writes the copied contents under that id.
    ''' </summary>
    Sub MyCopy2()
        ' The current id is captured before navigation overwrites T_ID.
        Dim ID As String = T_ID.Text.Trim
        Dim _Dialog As New DIALOG
        With _Dialog
            .Pro_ProcedureName = "AME_PRO_DIALOG_CT_VEN_PO"
            .Pro_Param.Add("")
            If .ShowDialog() = DialogResult.OK Then
                Dim DR = .dgv.SelectedRows(0)
                ARR_INDEX(OFFSET.PO_BY_VENDOR) = INDEX_NUM("ame_ar_so_1", DR.Cells(0).Value, "")
                B_N.PerformClick()
                ' If the previous id is a stored record, the form stays in edit mode for it, and
                ' saving replaces its details with the copied ones.
                If Exist("ame_ar_so_1", "var_id", New Object() {"var_id", "=", ID}, New String() {"po by vendor", ID}, False) Then
                    M_SAVE.Tag = "SAVE"
                    T_ID.Text = ID
                Else
                    T_ID.Text = "***NEW***"
                    M_SAVE.Tag = ""
                End If
                ' The status label is cleared so that the copied record's status does not appear
                ' next to the target id.
                ClearCtrl(New Control() {L_STATUS}, True)
                ARR_INDEX(OFFSET.PO_BY_VENDOR) = -1
                MyEnable(True)
                EnableCtrl(False, M_DELETE, M_PRINT, M_COPY_1, M_ATTACH)
            End If
        End With
    End Sub

    Sub MyAttach()
        ' The upload dialog receives the form name and the record id; afterwards the attach button
        ' image is refreshed for the CT_VEN_PO\<id> folder.
        Dim UPLOAD As New MT.MT_UPLOAD
        With UPLOAD
            .Param.Add("CT_VEN_PO")
            .Param.Add(T_ID.Text.Trim)
            .ShowDialog()
            MyAttachFile("CT_VEN_PO\" & T_ID.Text.Trim, L_STATUS.Text.Trim, M_ATTACH)
        End With
    End Sub

    ''' <summary>
    ''' Runs after each navigation move. It only acts when T_ID names a stored header, and it
    ''' reloads the vendor tabs and sets the edit state.
    ''' </summary>
    Sub MyPagination(ByVal p_num As String)
        If Exist("ame_ar_so_1", "var_id", New Object() {"var_id", "=", p_num}, New String() {}, False) Then
            MyPOByVendor("CT-VEN-PO-PAGINATION", p_num)
            M_SAVE.Tag = "SAVE"
            ' The lookup button is hidden after a load; it is tied to the current tab again when
            ' the selected tab changes.
            If Not IsNothing(BTN_GRID) Then BTN_GRID.Visible = False
            ' Deleted records open with every edit and menu control disabled.
            If L_STATUS.Text.ToUpper = "DELETED" Then
                MyEnable(False)
            Else
                MyEnable(True)
            End If
            ' Copies the class id loaded by navigation into Param(0) so that a later save or
            ' MyGenerate keeps it.
            Param(0) = T_CLA.Text.Trim
            MyAttachFile("CT_VEN_PO\" & T_ID.Text.Trim, L_STATUS.Text.Trim, M_ATTACH)
        End If
    End Sub

#Region "PROCEDURE DETAIL"
    ''' <summary>
    ''' Rebuilds the vendor tabs from AME_PRO_LOAD_DETAIL. P1 selects the load mode, either
    ''' "CT-VEN-PO" for the id list built by MyGenerate or "CT-VEN-PO-PAGINATION" for one stored
    ''' record, and P3 carries the ids.
    ''' </summary>
    Sub MyPOByVendor(ByVal P1 As String, ByVal P3 As String)
        Try
            Dim DGV_NEW As CustomDataGridView
            ' Tabs are rebuilt from scratch on every load; an empty result leaves no tabs. The old
            ' tabs and their grids are disposed.
            TC.Controls.Cast(Of Control).ToList.ForEach(Sub(T) T.Dispose())
            TC.Controls.Clear()
            Dim PO_DT As DataTable = GetProcedure("AME_PRO_LOAD_DETAIL", "P1", P1, "P2", "", "P3", P3).Tables(0)
            ' Vendors are grouped on both id and name; one id that appears with two names gives
            ' two tabs with the same Name, and each of them holds every row of that id.
            Dim Query = PO_DT.Rows.Cast(Of DataRow)().GroupBy(Function(r) New With {Key .VendID = r("var_venid"), Key .VendName = r("var_ven_name")}) _
                        .Select(Function(r) New With {.VendID = r.Key.VendID, .VendName = r.Key.VendName})
            Dim GRAND_STYLE As New DataGridViewCellStyle With {.Font = New Font("Segoe UI", 9, FontStyle.Regular), .Alignment = DataGridViewContentAlignment.MiddleCenter}

            ' The lookup button image is read from File\IMG\Search.png under the application
            ' folder; if the file is missing, the catch below reports the error.
            Dim IMG_ADD As Image = Image.FromFile(IO.Path.Combine(Application.StartupPath, "File", "IMG", "Search.png"))
            Query.ToList.ForEach(Sub(r)
                                     DGV_NEW = MyNewDataGridView(Me, r.VendID, r.VendName, IMG_ADD)
                                     ' Rows are added in the same column order that
                                     ' MyNewDataGridView creates.
                                     PO_DT.AsEnumerable.Where(Function(T) T("var_venid") = r.VendID).ToList.ForEach(Sub(T)
                                                                                                                        With DGV_NEW.Rows
                                                                                                                            ' dou_qty_total fills both Total Qty and Qty Order,
                                                                                                                            ' so the ordered quantity starts equal to the
                                                                                                                            ' computed total and can then be edited on its own.
                                                                                                                            .Add(T("var_ass_name"), T("var_name"), T("var_uomid"), T("dou_qty"), T("dou_qty_ass"), _
                                                                                                                                 T("dou_qty_total"), T("dou_qty_total"), T("var_desc"), _
                                                                                                                                 T("var_locid"), T("var_assid"), T("var_itemid"), T("var_poid"), _
                                                                                                                                 T("int_poline"))
                                                                                                                        End With
                                                                                                                    End Sub)

                                     DGV_NEW.Columns.Cast(Of DataGridViewColumn)().ToList().ForEach(Sub(c)
                                                                                                        c.HeaderCell.Style = GRAND_STYLE
                                                                                                        ' Total Qty can only be changed through Table and
                                                                                                        ' Qty Per Table, in MyGrid_CellValueChanged.
                                                                                                        If c.Name = "Total Qty" Then
                                                                                                            c.ReadOnly = True
                                                                                                        End If
                                                                                                    End Sub)
                                 End Sub)
            ' BTN_GRID is declared WithEvents, so assigning the active grid's button here routes
            ' its clicks to MyDialog_Click.
            If TC.TabCount > 0 Then
                DGV_NEW = TryCast(TC.SelectedTab.Controls(0), CustomDataGridView)
                If Not IsNothing(DGV_NEW) Then
                    BTN_GRID = DGV_NEW.att_Button
                End If
            End If
        Catch ex As Exception
            Loading_Message(MSG_TYPE.Error, MSG_KEY.Error, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a tab page named by the vendor id and titled by its name, holding a grid with the columns in the
    ''' order MyPOByVendor adds values; the first three get the lookup button.
    ''' </summary>
    Function MyNewDataGridView(ByVal p_form As CT_VEN_PO, ByVal p_venid As String, ByVal p_venname As String, ByVal p_image As Image) As CustomDataGridView
        Dim DGV As New CustomDataGridView With {.Dock = DockStyle.Fill, .IsDisplayRowNumber = True, .RowHeadersWidth = 30, .ShowButton = True, .ShowButtonImage = p_image, .ShowButtonIndex = {0, 1, 2}}
        For Each c In {"Name of Food", "Item Name", "Uom ID", "Table", "Qty Per Table", "Total Qty", "Qty Order", "Remark", "Location ID", "Assembly ID", "Item ID", "PO No", "PO Line No"}
            DGV.Columns.Add(c, c)
        Next
        ' The grid's handlers run on p_form, and both of them look at the grid in the selected tab
        ' of p_form.TC.
        AddHandler DGV.CellValueChanged, AddressOf p_form.MyGrid_CellValueChanged
        AddHandler DGV.EditingControlShowing, AddressOf p_form.MyShow_EditingControlShowing
        Dim TP As New TabPage(p_venname) With {.Name = p_venid}
        TP.Controls.Add(DGV)
        p_form.TC.TabPages.Add(TP)
        Return DGV
    End Function

    ''' <summary>
    ''' Opens CT_MUL_SO to choose a class and a set of source rows, then reloads the vendor tabs for
    ''' the chosen rows.
    ''' </summary>
    Sub MyGenerate()
        Dim GENERATE As New CT_MUL_SO
        With GENERATE
            .M_PO.Text = "Done"
            .Param.Add(Param(0))
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Param(0) = .T_CLA.Text.Trim
                ' Builds the quoted id list from the ticked rows; for example, ticked rows A1 and
                ' A2 give 'A1','A2', and no ticked rows give '', the same list the form loads by
                ' default.
                Param(1) = "'" & String.Join("','", .DGV1.Rows.Cast(Of DataGridViewRow).Where(Function(r) ToBoolean(r.Cells(0).Value)).Select(Function(r) NullOK(r.Cells(1).Value)).ToList) & "'"
                MyPOByVendor("CT-VEN-PO", Param(1))
            End If
        End With
    End Sub

#End Region


    ''' <summary>
    ''' Dispatches every menu item to its action by comparing the sender.
    ''' </summary>
    Sub MyMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M_NEW.Click, M_SAVE.Click, M_PRINT.Click, M_DELETE.Click, M_COPY_1.Click, M_COPY_2.Click, M_CLOSE.Click, M_ATTACH.Click, M_TEMPLATE.Click
        If sender Is M_NEW Then
            MyNew()
        ElseIf sender Is M_SAVE Then
            MySave()
        ElseIf sender Is M_DELETE Then
            MyDelete()
        ElseIf sender Is M_PRINT Then
            MyPrint()
        ElseIf sender Is M_COPY_1 Then
            MyCopy1()
        ElseIf sender Is M_COPY_2 Then
            MyCopy2()
        ElseIf sender Is M_ATTACH Then
            MyAttach()
        ElseIf sender Is M_TEMPLATE Then
            MyGenerate()
        ElseIf sender Is M_CLOSE Then
            Me.Close()
        End If
    End Sub

#Region "BUTTON PAGINATION"
    ''' <summary>
    ''' Each move fills the Ctr controls from the header row that the shared index selects, and
    ''' MyPagination then loads that record's tabs; the B_N click is also how save, delete and
    ''' lookups jump to a chosen record.
    ''' </summary>
    Sub MyPagination_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_N.Click, B_P.Click, B_F.Click, B_L.Click
        Try
            If sender Is B_F Then
                MOVE_F(TableName, Field, OrderBy, OFFSET.PO_BY_VENDOR, Ctr, Cond, 0)

            ElseIf sender Is B_P Then
                MOVE_P(TableName, Field, OrderBy, OFFSET.PO_BY_VENDOR, Ctr, Cond, 0)

            ElseIf sender Is B_N Then
                MOVE_N(TableName, Field, OrderBy, OFFSET.PO_BY_VENDOR, Ctr, Cond, 0)
            Else
                MOVE_L(TableName, Field, OrderBy, OFFSET.PO_BY_VENDOR, Ctr, Cond, 0)

            End If
            MyPagination(T_ID.Text.Trim)
        Catch ex As Exception
            Loading_Message(MSG_TYPE.Error, MSG_KEY.Error, ex.Message)
        End Try
    End Sub
#End Region

#Region "TEXTBOX KEY PRESS SHOW DGV"
    ''' <summary>
    ''' Keeps BTN_GRID tied to the lookup button of the visible tab's grid; a tab without a
    ''' CustomDataGridView leaves the previous button in place.
    ''' </summary>
    Sub MyTab_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TC.SelectedIndexChanged
        If TC.TabCount > 0 Then
            Dim GRD As CustomDataGridView = TryCast(TC.SelectedTab.Controls(0), CustomDataGridView)
            If Not IsNothing(GRD) Then
                BTN_GRID = GRD.att_Button
            End If
        End If
    End Sub

    ''' <summary>
    ''' BTN_GRID is the active grid's lookup button and TXT_GRID the grid's current editing TextBox;
    ''' both are reassigned as the user moves between tabs and cells.
    ''' </summary>
    Private WithEvents BTN_GRID As Button
    Private WithEvents TXT_GRID As TextBox
    ''' <summary>
    ''' Recomputes the totals from the grid in the selected tab, which is the grid being edited when
    ''' the event fires.
    ''' </summary>
    Sub MyGrid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs)
        Dim GRD As CustomDataGridView = TryCast(TC.SelectedTab.Controls(0), CustomDataGridView)
        If Not IsNothing(GRD) Then
            ' Only edits in Table (3) and Qty Per Table (4) recompute the totals; the writes to
            ' columns 5 and 6 raise this event again but fail this test, so the handler does not
            ' recurse.
            If e.RowIndex <> -1 And (e.ColumnIndex = 3 Or e.ColumnIndex = 4) Then
                Dim DR As DataGridViewRow = GRD.Rows(e.RowIndex)
                ' Each factor and the product are rounded to P_DEC_QTY_FUN places; for example,
                ' Table 3 times Qty Per Table 2.5 with 2 places gives 7.5 in both Total Qty and
                ' Qty Order.
                Dim P_QTY_TOTAL As Double = ToDouble(ToDouble(DR.Cells(3).Value, P_DEC_QTY_FUN) * ToDouble(DR.Cells(4).Value, P_DEC_QTY_FUN), P_DEC_QTY_FUN)
                DR.Cells(5).Value = P_QTY_TOTAL
                DR.Cells(6).Value = P_QTY_TOTAL
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the header id lookup and the grid lookup button; the grid lookup's target column
    ''' comes from the button's Tag.
    ''' </summary>
    Sub MyDialog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles B_ID.Click, BTN_GRID.Click
        Try
            If sender Is B_ID Then
                Dim _Dialog As New DIALOG
                With _Dialog
                    .Pro_ProcedureName = "AME_PRO_DIALOG_CT_VEN_PO"
                    .Pro_Param.Add(T_ID.Text.Trim)
                    If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                        Dim DR = .dgv.SelectedRows(0)
                        ARR_INDEX(OFFSET.PO_BY_VENDOR) = INDEX_NUM("ame_ar_so_1", DR.Cells(0).Value, "")
                        B_N.PerformClick()
                    End If
                End With
            ElseIf sender Is BTN_GRID Then
                Dim GRD As CustomDataGridView = TryCast(TC.SelectedTab.Controls(0), CustomDataGridView)
                ' The edit is committed so that the lookup starts from the value just typed.
                GRD.EndEdit()
                Dim DR As DataGridViewRow = GRD.Rows(GRD.CurrentCell.RowIndex)
                Select Case BTN_GRID.Tag
                    Case "Name of Food"
                        Dim _Dialog As New DIALOG
                        With _Dialog
                            .Pro_ProcedureName = "AME_PRO_DIALOG_MT_ITE"
                            .Pro_Param.Add(DR.Cells("Assembly ID").Value)
                            .Pro_Param.Add("TRUE")
                            .Pro_Param.Add("FALSE;IA")
                            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                                Dim dr2 As DataGridViewRow = .dgv.SelectedRows(0)
                                DR.Cells("Assembly ID").Value = dr2.Cells(0).Value
                                DR.Cells("Name of Food").Value = dr2.Cells(1).Value
                            End If
                        End With
                    ' Choosing an item also fills its unit, so the Uom lookup that follows is
                    ' filtered by the new item.
                    Case "Item Name"
                        Dim _Dialog As New DIALOG
                        With _Dialog
                            .Pro_ProcedureName = "AME_PRO_DIALOG_MT_ITE"
                            .Pro_Param.Add(DR.Cells("Item ID").Value)
                            .Pro_Param.Add("TRUE")
                            .Pro_Param.Add("FALSE;IP_NIP")
                            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                                Dim dr2 As DataGridViewRow = .dgv.SelectedRows(0)
                                DR.Cells("Item ID").Value = dr2.Cells(0).Value
                                DR.Cells("Item Name").Value = dr2.Cells(1).Value
                                DR.Cells("Uom ID").Value = dr2.Cells("Uom Id").Value
                            End If
                        End With
                    Case "Uom ID"
                        Dim _Dialog As New DIALOG
                        With _Dialog
                            .Pro_ProcedureName = "AME_PRO_DIALOG_MT_ITE_UOM"
                            ' The unit lookup is limited to units of the row's item; NullOK lets a
                            ' row without an item still open the dialog.
                            .Pro_Param.Add(DR.Cells("Uom ID").Value)
                            .Pro_Param.Add(NullOK(DR.Cells("Item ID").Value))
                            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                                Dim dr2 As DataGridViewRow = .dgv.SelectedRows(0)
                                DR.Cells("Uom ID").Value = dr2.Cells(0).Value
                            End If
                        End With
                End Select
                GRD.Focus()
            End If
        Catch ex As Exception
            Loading_Message(MSG_TYPE.Error, MSG_KEY.Error, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' On Enter, opens an embedded SHOW list under T_ID that spans to the right edge of D_DATE; an
    ''' empty result closes it with a warning, and a single match is picked at once.
    ''' </summary>
    Sub MyShow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles T_ID.KeyPress
        Try
            If e.KeyChar = Chr(Keys.Enter) Then
                Dim _Left As Integer = sender.Left
                Dim temp_Dialog As New SHOW With {.TopLevel = False, .Pro_TextBox = CType(sender, TextBox), .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, .Location = New System.Drawing.Point(_Left, sender.Bottom - 1), .Width = D_DATE.Right - _Left}
                Dim DGV = TryCast(temp_Dialog.Controls("dgv"), CustomDataGridView)
                AddHandler temp_Dialog.FormClosing, AddressOf Temp_Form_Closing
                AddHandler DGV.CellDoubleClick, AddressOf Temp_GridView_CellDoubleClick
                AddHandler DGV.KeyDown, AddressOf Temp_GridView_KeyDown
                If sender Is T_ID Then
                    ' CTRL records the target so that DoubleClick_KeyPress and Temp_Form_Closing
                    ' know what to fill and where to return focus.
                    CTRL = CTRL_KEYPRESS.T_ID
                    temp_Dialog.Pro_ProcedureName = "AME_PRO_DIALOG_CT_VEN_PO"
                    temp_Dialog.Pro_Param.Add(T_ID.Text.Trim)
                End If
                With temp_Dialog
                    ' The SHOW form is hosted as a child control of this form, which is how
                    ' DoubleClick_KeyPress later finds it by name.
                    Me.Controls.Add(temp_Dialog)
                    .BringToFront()
                    .Show()
                    .DGV.Focus()
                    Select Case .DGV.RowCount
                        Case 0
                            .Close()
                            Loading_Message(MSG_TYPE.Warning, MSG_KEY.No_Record)
                        Case 1
                            DoubleClick_KeyPress(DGV)
                    End Select
                End With
            End If
        Catch ex As Exception
            Loading_Message(MSG_TYPE.Error, MSG_KEY.Error, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The grid reuses its editing TextBox, so the handler is removed before it is added again;
    ''' otherwise each edit would add one more KeyDown subscription and every key press would run
    ''' OnKeyDownCell several times.
    ''' </summary>
    Sub MyShow_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
        TXT_GRID = TryCast(e.Control, TextBox)
        If TXT_GRID.IsHandleCreated Then
            RemoveHandler TXT_GRID.KeyDown, AddressOf OnKeyDownCell
        End If
        AddHandler TXT_GRID.KeyDown, AddressOf OnKeyDownCell
    End Sub

    ''' <summary>
    ''' F5 runs the modal lookup button and F12 opens an inline SHOW list for the current cell,
    ''' filtered by the text typed so far.
    ''' </summary>
    Sub OnKeyDownCell(ByVal sender As Object, ByVal e As KeyEventArgs)
        Try
            If e.KeyCode = Keys.F5 Then
                BTN_GRID.PerformClick()
            ElseIf e.KeyCode = Keys.F12 Then
                Dim VSHOW As New SHOW With {.TopLevel = False, .Pro_TextBox = TXT_GRID, .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
                Dim DGV = TryCast(VSHOW.Controls("dgv"), CustomDataGridView)
                AddHandler VSHOW.FormClosing, AddressOf Temp_Form_Closing
                AddHandler DGV.CellDoubleClick, AddressOf Temp_GridView_CellDoubleClick
                AddHandler DGV.KeyDown, AddressOf Temp_GridView_KeyDown
                Dim DGV_BODY As CustomDataGridView = CType(TC.SelectedTab.Controls(0), CustomDataGridView)
                Select Case TXT_GRID.Tag
                    Case "Name of Food"
                        CTRL = CTRL_KEYPRESS.T_ASS
                        VSHOW.Pro_ProcedureName = "AME_PRO_DIALOG_MT_ITE"
                        VSHOW.Pro_Param.Add(TXT_GRID.Text.Trim)
                        VSHOW.Pro_Param.Add("TRUE")
                        VSHOW.Pro_Param.Add("FALSE;IA")
                    Case "Item Name"
                        CTRL = CTRL_KEYPRESS.T_ITE
                        VSHOW.Pro_ProcedureName = "AME_PRO_DIALOG_MT_ITE"
                        VSHOW.Pro_Param.Add(TXT_GRID.Text.Trim)
                        VSHOW.Pro_Param.Add("TRUE")
                        VSHOW.Pro_Param.Add("FALSE;IP_NIP")
                    Case "Uom ID"
                        CTRL = CTRL_KEYPRESS.T_UOM
                        VSHOW.Pro_ProcedureName = "AME_PRO_DIALOG_MT_ITE_UOM"
                        VSHOW.Pro_Param.Add(TXT_GRID.Text.Trim)
                        VSHOW.Pro_Param.Add(NullOK(DGV_BODY.Rows(DGV_BODY.CurrentCell.RowIndex).Cells("Item ID").Value))
                    ' In any other column F12 only moves the current cell to the first cell of the
                    ' last row.
                    Case Else
                        If DGV_BODY.RowCount > 0 Then
                            DGV_BODY.CurrentCell = DGV_BODY.Rows(DGV_BODY.RowCount - 1).Cells(0)
                            Exit Sub
                        End If
                End Select
                Me.Controls.Add(VSHOW)
                ' The popup opens above the cell when the cell is in the lower half of the grid
                ' and below it otherwise; for example, with a grid height of 400, a cell at Y 300
                ' gets a popup 300 high from the grid top, and a cell at Y 100 with bottom 120
                ' gets one 281 high starting under the cell.
                Dim ReCell As Rectangle = DGV_BODY.GetCellDisplayRectangle(DGV_BODY.CurrentCell.ColumnIndex, DGV_BODY.CurrentCell.RowIndex, False)
                If ReCell.Y > DGV_BODY.Height / 2 Then
                    VSHOW.Size = New Size(DGV_BODY.Width - ReCell.Left, ReCell.Y)
                    ' The cell rectangle is relative to the grid, so the grid, tab and TC offsets
                    ' are added to place the popup in form coordinates.
                    VSHOW.Location = New Point(ReCell.X + DGV_BODY.Left + TC.SelectedTab.Left + TC.Left, DGV_BODY.Top + TC.Top + TC.SelectedTab.Top)
                Else
                    VSHOW.Size = New Size(DGV_BODY.Width - ReCell.Left, DGV_BODY.Height - ReCell.Bottom + 1)
                    VSHOW.Location = New Point(ReCell.X + DGV_BODY.Left + TC.SelectedTab.Left + TC.Left, ReCell.Y + ReCell.Height - 1 + DGV_BODY.Top + TC.Top + TC.SelectedTab.Top)
                End If
                With VSHOW
                    .BringToFront()
                    .Show()
                    .DGV.Focus()
                    Select Case .DGV.RowCount
                        Case 0
                            .Close()
                            Loading_Message(MSG_TYPE.Warning, MSG_KEY.No_Record)
                        Case 1
                            DoubleClick_KeyPress(DGV)
                    End Select
                End With
            End If
        Catch ex As Exception
            Loading_Message(MSG_TYPE.Error, MSG_KEY.Error, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Header-row and row-header clicks report index -1 and do not count as a pick.
    ''' </summary>
    Sub Temp_GridView_CellDoubleClick(ByVal sender As Object, e As DataGridViewCellEventArgs)
        If e.RowIndex <> -1 And e.ColumnIndex <> -1 Then DoubleClick_KeyPress(sender)
    End Sub

    Sub Temp_GridView_KeyDown(ByVal sender As Object, e As KeyEventArgs)
        If e.KeyCode = Keys.Enter Then
            DoubleClick_KeyPress(sender)
        End If
    End Sub

    ''' <summary>
    ''' Returns focus after a SHOW popup closes: to T_ID for the id search, otherwise to the active
    ''' grid.
    ''' </summary>
    Sub Temp_Form_Closing(ByVal sender As Object, e As FormClosingEventArgs)
        Select Case CTRL
            Case CTRL_KEYPRESS.T_ID
                T_ID.Focus()
            Case Else
                If TC.TabCount > 0 Then
                    Dim GRD As CustomDataGridView = TryCast(TC.SelectedTab.Controls(0), CustomDataGridView)
                    If Not IsNothing(GRD) Then
                        GRD.Focus()
                        GRD.Select()
                    End If
                End If
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Applies the row picked in a SHOW popup according to CTRL, then closes the popup found by the
    ''' name "SHOW" among this form's controls.
    ''' </summary>
    Sub DoubleClick_KeyPress(ByVal sender As Object)
        Dim Show_Form As Form = TryCast(Me.Controls("SHOW"), Form)
        Dim DGV As CustomDataGridView = TryCast(sender, CustomDataGridView)
        ' With no selected row, nothing is applied and the popup stays open.
        If DGV.SelectedRows.Count > 0 Then
            Dim dr As DataGridViewRow = DGV.SelectedRows(0)
            Select Case CTRL
                Case CTRL_KEYPRESS.T_ID
                    ' An id pick navigates to that record through the shared index and the B_N
                    ' handler.
                    ARR_INDEX(OFFSET.PO_BY_VENDOR) = INDEX_NUM("ame_ar_so_1", dr.Cells(0).Value, "")
                    B_N.PerformClick()
                Case CTRL_KEYPRESS.T_ASS
                    Dim DGV_BODY As CustomDataGridView = TryCast(TC.SelectedTab.Controls(0), CustomDataGridView)
                    Dim drDEMAND As DataGridViewRow = DGV_BODY.Rows(DGV_BODY.CurrentCell.RowIndex)
                    ' Lookup results are read by their column names, while the grid rows are
                    ' written by this form's column names.
                    drDEMAND.Cells("Assembly ID").Value = dr.Cells("Item Id").Value
                    drDEMAND.Cells("Name of Food").Value = dr.Cells("Item Name").Value
                Case CTRL_KEYPRESS.T_ITE
                    Dim DGV_BODY As CustomDataGridView = TryCast(TC.SelectedTab.Controls(0), CustomDataGridView)
                    Dim drPURCHASE As DataGridViewRow = DGV_BODY.Rows(DGV_BODY.CurrentCell.RowIndex)
                    drPURCHASE.Cells("Item ID").Value = dr.Cells("Item Id").Value
                    drPURCHASE.Cells("Item Name").Value = dr.Cells("Item Name").Value
                    drPURCHASE.Cells("Uom ID").Value = dr.Cells("Uom Id").Value
                Case CTRL_KEYPRESS.T_UOM
                    Dim DGV_BODY As CustomDataGridView = TryCast(TC.SelectedTab.Controls(0), CustomDataGridView)
                    Dim drPURCHASE As DataGridViewRow = DGV_BODY.Rows(DGV_BODY.CurrentCell.RowIndex)
                    drPURCHASE.Cells("Uom ID").Value = dr.Cells(0).Value
            End Select
            Show_Form.Close()
        End If
    End Sub

    ''' <summary>
    ''' Identifies the field that an open SHOW popup fills; the value is held in CTRL between
    ''' opening and picking.
    ''' </summary>
    Enum CTRL_KEYPRESS
        T_ID
        T_ASS
        T_ITE
        T_UOM
        T_LOC
    End Enum
    Dim CTRL As CTRL_KEYPRESS

    ''' <summary>
    ''' Param(0) is the class id saved as var_claid, and Param(1) is the quoted id list passed to
    ''' the detail load.
    ''' </summary>
    Property Param As List(Of Object)
    Dim Da As MySql.Data.MySqlClient.MySqlDataAdapter()
    Dim Ds As DataSet
    Dim TableName As String
    Dim Field As String
    Dim OrderBy As String
    Dim Cond As Object()
    Dim Ctr As Control()
    Dim T_CLA As New TextBox
    ''' <summary>
    ''' Number of decimals used for all quantity rounding on this form; it is loaded once in the
    ''' constructor.
    ''' </summary>
    Dim P_DEC_QTY_FUN As Integer
End Class
