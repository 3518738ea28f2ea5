Imports Xunit
Imports CustomClass
Imports CustomClass.CustomModule

Public Class CT_MUL_SO_Test
    Inherits ProgramTest
    ''' <summary>
    ''' Runs after the ProgramTest constructor has reloaded the seed rows, so each test starts from
    ''' menu item 1 on a fresh screen with no class chosen.
    ''' </summary>
    ReadOnly Form As CT_MUL_SO = Open(Of CT_MUL_SO)(1)

    ''' <summary>
    ''' Joins column 1, the order id, of every grid row with commas; an empty grid gives an empty
    ''' string.
    ''' </summary>
    Function Orders() As String
        Return String.Join(",", Form.DGV1.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value))
    End Function
    ''' <summary>
    ''' Sets the tick column 0 of each row whose order id is among p_ids; ids that no row shows are
    ''' ignored.
    ''' </summary>
    Sub Tick(ByVal ParamArray p_ids As String())
        Form.DGV1.Rows.Cast(Of DataGridViewRow).Where(Function(r) p_ids.Contains(r.Cells(1).Value)).ToList.ForEach(Sub(r) r.Cells(0).Value = True)
    End Sub

    ''' <summary>
    ''' C1 reaches location L1 through ame_mt_cla_loc, where SO1 and SO2 are seeded and SO3 is not.
    ''' Of the two seeded reports, only so.rpt is expected in C_REP.
    ''' </summary>
    <Fact> Sub PickClass_ListsOrdersOfItsLocations_AndTheClientReports()
        Assert.Equal({"so.rpt"}, CType(Form.C_REP.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r(0)))
        Type(Form.T_CLA, "C1", Form.DGV1)
        Assert.Equal("SO1,SO2", Orders())
        Assert.Equal("Class One|Old remark", Form.T_CLA_NAME.Text & "|" & Form.T_DESC.Text)
        ' C2 has no location row and a NULL remark, so the typed text must resolve to C2 with an
        ' empty grid and an empty remark.
        Form.T_CLA.Text = "Two"
        Form.TextBox_KeyPress(Form.T_CLA, New KeyPressEventArgs(ChrW(Keys.Enter)))
        Assert.Equal("C2|Class Two|", Form.T_CLA.Text & "|" & Form.T_CLA_NAME.Text & "|" & Form.T_DESC.Text)
        Assert.Equal("", Orders())
        Form.T_CLA.Text = "One"
        ' The pick is queued before the click because the lookup is modal; its row 0 is expected
        ' to bring back C1.
        PickInDialog(0)
        Form.B_CLA.PerformClick()
        Assert.Equal("SO1,SO2", Orders())
        Assert.Empty(Messages)
    End Sub

    <Fact> Sub Print_SavesRemarks_AndOpensTheReportWithTheTickedOrders()
        Type(Form.T_CLA, "C1", Form.DGV1)
        Tick("SO1", "SO2")
        Form.T_DESC.Text = "New remark"
        Form.K_DESC.Checked = True
        Form.M_PRINT.PerformClick()
        Assert.Equal("New remark", Rows("SELECT var_desc FROM ame_mt_cla WHERE var_id = 'C1'")(0)(0))
        Dim report As Rep1.CrystalView = F.MdiChildren.OfType(Of Rep1.CrystalView).Single
        Assert.EndsWith("File\RPT\CUSTOM\so.rpt", report.RepPath)
        ' The ticked ids are joined with quotes only between them, unlike the fully quoted list
        ' CT_VEN_PO receives; True is the ticked K_DESC.
        Assert.Equal({"C1", "SO1','SO2", True}, report.Value)
    End Sub

    <Fact> Sub Print_WithoutReport_OnlySavesRemarks()
        Type(Form.T_CLA, "C1", Form.DGV1)
        ' With no report selected, printing still writes the remark but opens no report window.
        Form.C_REP.SelectedIndex = -1
        Form.T_DESC.Text = "Only this"
        Form.M_PRINT.PerformClick()
        Assert.Equal("Only this", Rows("SELECT var_desc FROM ame_mt_cla WHERE var_id = 'C1'")(0)(0))
        Assert.Empty(F.MdiChildren.OfType(Of Rep1.CrystalView))
    End Sub

    <Fact> Sub POByVendor_ReplacesTheOpenScreen_WithTheTickedOrders()
        Type(Form.T_CLA, "C1", Form.DGV1)
        Form.M_PO.PerformClick()
        Dim first As CT_VEN_PO = F.MdiChildren.OfType(Of CT_VEN_PO).Single
        ' With nothing ticked, the order list is just two quotes and no vendor tab is shown.
        Assert.Equal({"C1", "''"}, first.Param)
        Assert.Equal(0, first.TC.TabCount)
        Tick("SO1")
        ' A second click disposes the open screen rather than adding one. SO1 uses F1, whose
        ' recipe holds I1 from V1 and I2 from V2, hence two tabs.
        Form.M_PO.PerformClick()
        Assert.True(first.IsDisposed)
        Dim po As CT_VEN_PO = F.MdiChildren.OfType(Of CT_VEN_PO).Single
        Assert.Equal({"C1", "'SO1'"}, po.Param)
        Assert.Equal({"V1|Vendor One", "V2|Vendor Two"}, po.TC.TabPages.Cast(Of TabPage).Select(Function(t) t.Name & "|" & t.Text))
        Assert.Equal("***NEW***", po.T_ID.Text)
    End Sub

    <Fact> Sub TickedByClicks_EveryOrderGoesToPOByVendor()
        Type(Form.T_CLA, "C1", Form.DGV1)
        ' Here the ticks come from the content-click event rather than from setting Value.
        ContentClick(Form.DGV1, 0, 0)
        ContentClick(Form.DGV1, 1, 0)
        Form.M_PO.PerformClick()
        Assert.Equal({"C1", "'SO1','SO2'"}, F.MdiChildren.OfType(Of CT_VEN_PO).Single.Param)
    End Sub

    <Fact> Sub ClassPick_OnlyTheTickColumnIsEditable()
        Type(Form.T_CLA, "C1", Form.DGV1)
        Assert.Equal("|50", Form.DGV1.Columns(0).HeaderText & "|" & Form.DGV1.Columns(0).Width)
        Assert.Equal({False, True, True, True, True, True, True}, Form.DGV1.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.ReadOnly))
    End Sub

    <Fact> Sub DoubleClickOrder_OpensTheSaleOrder_ReusingAnOpenOne()
        Type(Form.T_CLA, "C1", Form.DGV1)
        ' CurrentCell and the event arguments name the same row, so the test holds whichever one
        ' the handler reads. SO2's only line is F2, Soup.
        Form.DGV1.CurrentCell = Form.DGV1.Rows(1).Cells(1)
        Form.DGV1_CellDoubleClick(Form.DGV1, New DataGridViewCellEventArgs(1, 1))
        Dim so As Lib2.AR_SO = F.MdiChildren.OfType(Of Lib2.AR_SO).Single
        Assert.Equal("SO2", so.T_ID.Text)
        Assert.Equal("Soup", so.DGV1.Rows(0).Cells(1).Value)
        Form.DGV1.CurrentCell = Form.DGV1.Rows(0).Cells(1)
        ' The second double-click must reuse the open AR_SO window and reload it with SO1 and its
        ' remark.
        Form.DGV1_CellDoubleClick(Form.DGV1, New DataGridViewCellEventArgs(1, 0))
        Assert.Same(so, F.MdiChildren.OfType(Of Lib2.AR_SO).Single)
        Assert.Equal("SO1|Wedding", so.T_ID.Text & "|" & so.T_DESC.Text)
        ' The remark stands on the header row, inside the window.
        Assert.True(so.T_DESC.Top = so.T_ID.Top And so.T_DESC.Right <= so.ClientSize.Width)
    End Sub

    <Fact> Sub POByVendor_AndOpeningAnOrder_NeedTheirRights()
        ' With every right deleted, both actions refuse with a message and Form stays the only
        ' child window.
        MyExecute("DELETE FROM ame_sys_right", {})
        Type(Form.T_CLA, "C1", Form.DGV1)
        Form.M_PO.PerformClick()
        Form.DGV1_CellDoubleClick(Form.DGV1, New DataGridViewCellEventArgs(1, 0))
        Assert.Equal({"You have no New right on CT_VEN_PO.", "You have no Ability right on AR_SO."}, Messages)
        Assert.Equal({Form}, F.MdiChildren)
    End Sub

    <Fact> Sub Close_ClosesTheScreen()
        Form.M_CLOSE.PerformClick()
        Assert.True(Form.IsDisposed)
    End Sub
End Class
