Imports Xunit
Imports CustomClass
Imports CustomClass.CustomModule

Public Class CT_VEN_PO_Test
    Inherits ProgramTest

    ''' <summary>
    ''' PO by Vendor as Combine Sale Order by Class opens it for class C1 and the ticked orders.
    ''' </summary>
    Function FromSaleOrders(ByVal ParamArray p_orders As String()) As CT_VEN_PO
        ' Goes through menu item 1, ticks the orders by id and clicks M_PO; Single fails the test
        ' unless exactly one PO screen results.
        Dim so As CT_MUL_SO = Open(Of CT_MUL_SO)(1)
        Type(so.T_CLA, "C1", so.DGV1)
        so.DGV1.Rows.Cast(Of DataGridViewRow).Where(Function(r) p_orders.Contains(r.Cells(1).Value)).ToList.ForEach(Sub(r) r.Cells(0).Value = True)
        so.M_PO.PerformClick()
        Return F.MdiChildren.OfType(Of CT_VEN_PO).Single
    End Function
    ''' <summary>
    ''' PO by Vendor from the main menu over three saved orders; PV2 has a line for vendor V2.
    ''' </summary>
    Function Saved() As CT_VEN_PO
        ' Three headers, PV1 and PV2 for C1 and PV3 for C2; only PV2 gets a line, V2's egg at 10
        ' tables × 2 = 20, so PV1 and PV3 load with no tabs.
        MyExecute("INSERT INTO ame_ar_so_1 (var_id, var_claid, var_status, var_desc, dat_date) VALUES ('PV1', 'C1', 'Open', 'one', '2026-12-01'),
            ('PV2', 'C1', 'Open', 'two', '2026-12-02'), ('PV3', 'C2', 'Open', 'three', '2026-12-03');
            INSERT INTO ame_ar_so_2 VALUES ('PV2', 1, 'V2', 'L1', 'F1', 'I2', 'PCS', 10, 2, 20, 'SO1', 1);", {})
        Return Open(Of CT_VEN_PO)(2)
    End Function
    ''' <summary>
    ''' Each vendor tab holds its grid as its first control.
    ''' </summary>
    Function Grid(ByVal p_po As CT_VEN_PO, ByVal p_tab As Integer) As CustomDataGridView
        Return CType(p_po.TC.TabPages(p_tab).Controls(0), CustomDataGridView)
    End Function
    ''' <summary>
    ''' Joins a grid row's cell values with '|' in column order, an empty value giving an empty
    ''' field.
    ''' </summary>
    Function Line(ByVal p_po As CT_VEN_PO, ByVal p_tab As Integer, ByVal p_row As Integer) As String
        Return String.Join("|", Grid(p_po, p_tab).Rows(p_row).Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value))
    End Function
    Function Lines(ByVal p_id As String) As String()
        ' Reads one order's stored lines by int_line as '|'-joined strings for comparing with the
        ' database.
        Return MyFill("SELECT * FROM ame_ar_so_2 WHERE var_id = @P0 ORDER BY int_line", {p_id}).Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray
    End Function

    <Fact> Sub Open_FromTheMenu_IsEmptyAndReadOnly()
        ' Menu item 2 opens the screen with no class or orders: no tabs and saving disabled.
        Dim po As CT_VEN_PO = Open(Of CT_VEN_PO)(2)
        Assert.Equal(0, po.TC.TabCount)
        Assert.False(po.M_SAVE.Enabled)
        Assert.Empty(Messages)
    End Sub

    <Fact> Sub Open_FromSaleOrders_OneTabPerVendor_WithEachRecipeItem()
        Dim po As CT_VEN_PO = FromSaleOrders("SO1", "SO2")
        Assert.Equal({"V1|Vendor One", "V2|Vendor Two"}, po.TC.TabPages.Cast(Of TabPage).Select(Function(t) t.Name & "|" & t.Text))
        ' SO1 is F1 for 10 tables with 'no chili', and F1 takes 0.25 of I1, so 10 × 0.25 = 2.5;
        ' SO2 is F2 for 3 tables taking 1.5 of I3, so 4.5. I1 and I3 are V1 items, I2 is V2's.
        Assert.Equal("Fried Rice|Rice|KG|10|0.25|2.5|2.5|no chili|L1|F1|I1|SO1|1", Line(po, 0, 0))
        Assert.Equal("Soup|Water|L|3|1.5|4.5|4.5||L1|F2|I3|SO2|1", Line(po, 0, 1))
        Assert.Equal("Fried Rice|Egg|PCS|10|2|20|20|no chili|L1|F1|I2|SO1|1", Line(po, 1, 0))
        Assert.Empty(Messages)
    End Sub

    <Fact> Sub New_ThenGenerateFromSaleOrder_FillsTheTabs()
        Dim po As CT_VEN_PO = Open(Of CT_VEN_PO)(2)
        ' M_NEW turns saving on; M_TEMPLATE then shows Combine Sale Order by Class as a dialog
        ' whose M_PO reads Done and hands the ticked orders back to this screen.
        po.M_NEW.PerformClick()
        Assert.True(po.M_SAVE.Enabled)
        Dim item As String = Nothing
        OnDialog(Of CT_MUL_SO)(Sub(d)
                                   item = d.M_PO.Text
                                   Type(d.T_CLA, "C1", d.DGV1)
                                   ' Row 1 is SO2, so only its Water line for V1 comes back.
                                   d.DGV1.Rows(1).Cells(0).Value = True
                                   d.M_PO.PerformClick()
                               End Sub)
        po.M_TEMPLATE.PerformClick()
        Assert.Equal("Done", item)
        Assert.Equal({"C1", "'SO2'"}, po.Param)
        Assert.Equal({"V1"}, po.TC.TabPages.Cast(Of TabPage).Select(Function(t) t.Name))
        Assert.Equal("Soup|Water|L|3|1.5|4.5|4.5||L1|F2|I3|SO2|1", Line(po, 0, 0))
        Assert.Empty(Messages)
    End Sub

    ''' <summary>
    ''' PO by Vendor from the main menu, moved to a saved order of one line for V1 and three for V2.
    ''' </summary>
    Function SplitOrder() As CT_VEN_PO
        MyExecute("INSERT INTO ame_ar_so_1 (var_id, var_claid, var_status, dat_date) VALUES ('PX1', 'C1', 'Open', '2026-12-05');
            INSERT INTO ame_ar_so_2 VALUES ('PX1', 1, 'V1', 'L1', 'F1', 'I1', 'KG', 10, 0.25, 2.5, 'SO1', 1), ('PX1', 2, 'V2', 'L1', 'F1', 'I2', 'PCS', 10, 2, 20, 'SO1', 1),
            ('PX1', 3, 'V2', 'L1', 'F2', 'I2', 'PCS', 3, 2, 6, 'SO2', 1), ('PX1', 4, 'V2', 'L1', 'F2', 'I2', 'PCS', 5, 0.333, 1.665, 'SO2', 1);", {})
        Dim po As CT_VEN_PO = Open(Of CT_VEN_PO)(2)
        ' On a screen with nothing loaded, B_N lands on PX1, the only saved header.
        po.B_N.PerformClick()
        Return po
    End Function

    <Fact> Sub Move_ShowsEveryLineAsSaved_InItsVendorTab()
        Dim po As CT_VEN_PO = SplitOrder()
        Assert.Equal("Soup|Egg|PCS|5|0.333|1.665|1.665||L1|F2|I2|SO2|1", Line(po, 1, 2))
        Assert.Empty(Messages)
    End Sub

    <Fact> Sub GridEdit_SetsTotalAndOrderToTheRoundedProduct()
        Dim po As CT_VEN_PO = FromSaleOrders("SO1")
        Dim row As DataGridViewRow = Grid(po, 0).Rows(0)
        ' With Table 3 and 0.25 per table, Total Qty and Qty Order both become 3 × 0.25 = 0.75; a
        ' new per-table value recomputes both.
        row.Cells("Table").Value = 3
        Assert.Equal("0.75|0.75", row.Cells("Total Qty").Value & "|" & row.Cells("Qty Order").Value)
        row.Cells("Qty Per Table").Value = 1.006
        Assert.Equal("3.03|3.03", row.Cells("Total Qty").Value & "|" & row.Cells("Qty Order").Value)
    End Sub

    <Fact> Sub GridLookups_ButtonF5AndF12()
        Dim po As CT_VEN_PO = FromSaleOrders("SO1")
        Dim g As CustomDataGridView = Grid(po, 0)
        ' F12 in the unit column lists the row's item's units; Enter picks one.
        g.CurrentCell = g.Rows(0).Cells("Uom ID")
        ' The two rows expected match the two units seeded for I1, KG and G; Enter writes the pick
        ' back and removes the SHOW list from the form.
        g.BeginEdit(True)
        g.EditingControl.Text = "G"
        po.OnKeyDownCell(g.EditingControl, New KeyEventArgs(Keys.F12))
        Dim list As CustomDataGridView = CType(po.Controls("SHOW"), SHOW).DGV
        Assert.Equal(2, list.RowCount)
        list.Rows(0).Selected = True
        po.Temp_GridView_KeyDown(list, New KeyEventArgs(Keys.Enter))
        Assert.Equal("G", g.Rows(0).Cells("Uom ID").Value)
        Assert.Null(po.Controls("SHOW"))
        ' F5 in the item column opens the purchased items; the unit follows the item.
        g.Rows(0).Cells("Item ID").Value = ""
        g.CurrentCell = g.Rows(0).Cells("Item Name")
        Assert.True(g.att_Button.Visible)
        Dim count As Integer
        OnDialog(Of DIALOG)(Sub(d)
                                count = d.DGV.RowCount
                                d.DGV.Rows(1).Selected = True
                                d.MyPick()
                            End Sub)
        g.BeginEdit(True)
        po.OnKeyDownCell(g.EditingControl, New KeyEventArgs(Keys.F5))
        Assert.Equal(3, count)
        Assert.Equal("Egg|PCS|I2", g.Rows(0).Cells("Item Name").Value & "|" & g.Rows(0).Cells("Uom ID").Value & "|" & g.Rows(0).Cells("Item ID").Value)
        ' F12 in a column without a list goes to the last row.
        g.CurrentCell = g.Rows(0).Cells("Table")
        g.BeginEdit(True)
        po.OnKeyDownCell(g.EditingControl, New KeyEventArgs(Keys.F12))
        Assert.Equal(g.RowCount - 1, g.CurrentCell.RowIndex)
        Assert.Empty(Messages)
    End Sub

    <Fact> Sub F12_AfterTyping_TheRowHoldsThePick()
        Dim po As CT_VEN_PO = SplitOrder()
        po.TC.SelectedIndex = 1
        Dim g As CustomDataGridView = Grid(po, 1)
        TypeInCell(g.Rows(2).Cells("Name of Food"), "Fri", Keys.F12)
        ' The next cell the user goes to.
        g.CurrentCell = g.Rows(0).Cells(0)
        ' After leaving the cell, the row must hold Fried Rice and its assembly F1 in place of the
        ' saved F2.
        Assert.Equal("Fried Rice|F1", g.Rows(2).Cells("Name of Food").Value & "|" & g.Rows(2).Cells("Assembly ID").Value)
    End Sub

    <Fact> Sub Save_InsertsANumberedOrder_ThenUpdatesIt()
        Dim po As CT_VEN_PO = FromSaleOrders("SO1", "SO2")
        po.T_DESC.Text = "First"
        po.M_SAVE.PerformClick()
        ' A blank id takes the next number from ame_mt_prefix, which then reads 2; lines are
        ' numbered 1 to 3 in tab order, V1's two before V2's one.
        Assert.Equal("PV00001", po.T_ID.Text)
        Assert.Equal({"PV00001|1|V1|L1|F1|I1|KG|10|0.25|2.5|SO1|1", "PV00001|2|V1|L1|F2|I3|L|3|1.5|4.5|SO2|1", "PV00001|3|V2|L1|F1|I2|PCS|10|2|20|SO1|1"}, Lines("PV00001"))
        Assert.Equal("C1|Open|First|ADMIN|2", Rows("SELECT CONCAT_WS('|', var_claid, var_status, var_desc, var_create, (SELECT int_next FROM ame_mt_prefix)) FROM ame_ar_so_1")(0)(0))
        Assert.Equal("Open", po.L_STATUS.Text)
        Assert.Equal(2, po.TC.TabCount)
        Grid(po, 1).Rows(0).Cells("Qty Order").Value = 24
        po.T_DESC.Text = "Second"
        po.M_SAVE.PerformClick()
        Assert.Equal("PV00001|3|V2|L1|F1|I2|PCS|10|2|24|SO1|1", Lines("PV00001")(2))
        Assert.Equal("Second|ADMIN", Rows("SELECT CONCAT_WS('|', var_desc, var_modify) FROM ame_ar_so_1")(0)(0))
        Assert.Equal({"JOB|Add|PV00001|ADMIN", "JOB|Edit|PV00001|ADMIN"}, Rows("SELECT CONCAT_WS('|', var_module, var_action, var_docid, var_userid) FROM ame_sys_log ORDER BY int_id").Cast(Of DataRow).Select(Function(r) r(0)))
        Assert.Equal({"The po by vendor PV00001 has been saved.", "The po by vendor PV00001 has been updated."}, Messages)
        ' A failed write keeps the stored lines.
        MyExecute("CREATE TRIGGER ame_fail BEFORE INSERT ON ame_ar_so_2 FOR EACH ROW SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Disk full'", {})
        po.M_SAVE.PerformClick()
        Assert.Equal(3, Lines("PV00001").Length)
    End Sub

    <Fact> Sub Save_KeepsATypedId_AndRefusesOneThatExists()
        Dim po As CT_VEN_PO = FromSaleOrders("SO2")
        po.T_ID.Text = "MY-1"
        po.M_SAVE.PerformClick()
        ' A typed id is saved as it stands, with SO2's single Water line.
        Assert.Equal({"MY-1|1|V1|L1|F2|I3|L|3|1.5|4.5|SO2|1"}, Lines("MY-1"))
        ' After M_COPY_1, reusing MY-1 must be refused; one header and int_next still at 1 show
        ' that the typed id never drew from the counter.
        po.M_COPY_1.PerformClick()
        po.T_ID.Text = "MY-1"
        po.M_SAVE.PerformClick()
        Assert.Equal("The po by vendor MY-1 already exists.", Messages.Last)
        Assert.Equal("1|1", Rows("SELECT CONCAT((SELECT COUNT(*) FROM ame_ar_so_1), '|', int_next) FROM ame_mt_prefix")(0)(0))
    End Sub

    <Fact> Sub Save_NeedsTheAddRight()
        ' Only the Add right is removed, so the screen still opens, but the save writes no lines
        ' and only the refusal is recorded.
        MyExecute("DELETE FROM ame_sys_right WHERE var_right = 'Add'", {})
        Dim po As CT_VEN_PO = FromSaleOrders("SO2")
        po.M_SAVE.PerformClick()
        Assert.Equal({"You have no Add right on CT_VEN_PO."}, Messages)
        Assert.Equal(0, Rows("SELECT * FROM ame_ar_so_2").Count)
    End Sub

    <Fact> Sub Move_FirstPreviousNextLast_StopAtTheEnds()
        Dim po As CT_VEN_PO = Saved()
        Dim shown = Function() po.T_ID.Text & "|" & po.Param(0) & "|" & po.T_DESC.Text & "|" & po.TC.TabCount
        ' From an empty screen B_F loads PV1; B_P at the first order and B_N at the last leave it
        ' shown.
        po.B_F.PerformClick()
        Assert.Equal("PV1|C1|one|0", shown())
        po.B_P.PerformClick()
        Assert.Equal("PV1|C1|one|0", shown())
        po.B_N.PerformClick()
        Assert.Equal("PV2|C1|two|1", shown())
        Assert.Equal("Fried Rice|Egg|PCS|10|2|20|20||L1|F1|I2|SO1|1", Line(po, 0, 0))
        Assert.True(po.M_SAVE.Enabled)
        po.B_L.PerformClick()
        Assert.Equal("PV3|C2|three|0", shown())
        po.B_N.PerformClick()
        Assert.Equal("PV3|C2|three|0", shown())
    End Sub

    <Fact> Sub IdLookups_LoadTheOrder()
        Dim po As CT_VEN_PO = Saved()
        po.T_ID.Text = "PV2"
        ' ChrW(13) is Enter: a known id loads the order, an unknown one gives 'No record found.'.
        po.MyShow_KeyPress(po.T_ID, New KeyPressEventArgs(ChrW(13)))
        Assert.Equal("two", po.T_DESC.Text)
        po.T_ID.Text = "none"
        po.MyShow_KeyPress(po.T_ID, New KeyPressEventArgs(ChrW(13)))
        Assert.Equal({"No record found."}, Messages)
        po.T_ID.Text = ""
        ' With T_ID empty, B_ID opens the lookup; row 2 is expected to be PV3.
        PickInDialog(2)
        po.B_ID.PerformClick()
        Assert.Equal("PV3|three", po.T_ID.Text & "|" & po.T_DESC.Text)
        ' Enter takes the highlighted row.
        po.T_ID.Text = ""
        OnDialog(Of DIALOG)(Sub(d)
                                d.DGV.CurrentCell = d.DGV.Rows(1).Cells(0)
                                ' Key goes through PreProcessMessage, so the dialog's own Enter
                                ' handling is what takes row 1.
                                Key(d.DGV, Keys.Enter)
                            End Sub)
        po.B_ID.PerformClick()
        Assert.Equal("PV2", po.T_ID.Text)
    End Sub

    <Fact> Sub Delete_AfterYes_MarksTheOrderDeletedAndReadOnly()
        Dim po As CT_VEN_PO = Saved()
        po.B_F.PerformClick()
        ' Answer feeds the confirm: False leaves PV1 Open, True marks it Deleted and turns saving
        ' off, and both questions are recorded.
        Answer = False
        po.M_DELETE.PerformClick()
        Assert.Equal("Open", Rows("SELECT var_status FROM ame_ar_so_1 WHERE var_id = 'PV1'")(0)(0))
        Answer = True
        po.M_DELETE.PerformClick()
        Assert.Equal("Deleted", Rows("SELECT var_status FROM ame_ar_so_1 WHERE var_id = 'PV1'")(0)(0))
        Assert.Equal("PV1|Deleted|False", po.T_ID.Text & "|" & po.L_STATUS.Text & "|" & po.M_SAVE.Enabled)
        Assert.Equal({"Delete the po by vendor PV1?", "Delete the po by vendor PV1?", "The po by vendor PV1 has been deleted."}, Messages)
    End Sub

    <Fact> Sub CopyToNew_AndCopyFrom()
        Dim po As CT_VEN_PO = Saved()
        po.B_F.PerformClick()
        po.B_N.PerformClick()
        ' From PV2, M_COPY_1 keeps the lines but shows ***NEW***, so saving numbers the copy
        ' PV00001 with PV2's one line.
        po.M_COPY_1.PerformClick()
        Assert.Equal("***NEW***", po.T_ID.Text)
        po.M_SAVE.PerformClick()
        Assert.Equal({"PV00001|1|V2|L1|F1|I2|PCS|10|2|20|SO1|1"}, Lines("PV00001"))
        po.B_L.PerformClick()
        PickInDialog(2)
        ' M_COPY_2 keeps PV3's id and takes the lines of the order picked at lookup row 2, one V2
        ' line here, which saving writes under PV3.
        po.M_COPY_2.PerformClick()
        Assert.Equal("PV3|1", po.T_ID.Text & "|" & po.TC.TabCount)
        po.M_SAVE.PerformClick()
        Assert.Equal({"PV3|1|V2|L1|F1|I2|PCS|10|2|20|SO1|1"}, Lines("PV3"))
    End Sub

    <Fact> Sub Attachments_ListAndAddFiles_AndMarkTheMenuItem()
        Dim po As CT_VEN_PO = Saved()
        po.B_F.PerformClick()
        ' The menu item has no image until the order has a file; the upload stores the temp file
        ' under Attach_Path/CT_VEN_PO/PV1, and moving to PV2, which has none, clears the image.
        Assert.Null(po.M_ATTACH.Image)
        Dim file As String = IO.Path.GetTempFileName()
        Dim listed As String = Nothing
        OnDialog(Of MT.MT_UPLOAD)(Sub(d)
                                      d.MyAddFile({file})
                                      listed = String.Join(",", d.L_FILE.Items.Cast(Of String))
                                  End Sub)
        po.M_ATTACH.PerformClick()
        Assert.Equal(IO.Path.GetFileName(file), listed)
        Assert.True(IO.File.Exists(IO.Path.Combine(Attach_Path, "CT_VEN_PO", "PV1", IO.Path.GetFileName(file))))
        Assert.NotNull(po.M_ATTACH.Image)
        po.B_N.PerformClick()
        Assert.Null(po.M_ATTACH.Image)
    End Sub

    <Fact> Sub Print_ChecksThePrintRight()
        Dim po As CT_VEN_PO = Saved()
        po.B_F.PerformClick()
        ' With the rights present, printing gives no message; once all rights are deleted, it is
        ' refused.
        po.M_PRINT.PerformClick()
        Assert.Empty(Messages)
        MyExecute("DELETE FROM ame_sys_right", {})
        po.M_PRINT.PerformClick()
        Assert.Equal({"You have no Print right on CT_VEN_PO."}, Messages)
        po.M_CLOSE.PerformClick()
        Assert.True(po.IsDisposed)
    End Sub
End Class
