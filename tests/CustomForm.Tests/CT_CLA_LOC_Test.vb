Imports Xunit
Imports CustomClass

Public Class CT_CLA_LOC_Test
    Inherits ProgramTest
    ''' <summary>
    ''' xUnit creates a new instance for each Fact, so each test gets its own opened form.
    ''' </summary>
    ReadOnly Form As CT_CLA_LOC = Open(Of CT_CLA_LOC)(0)

    Function Ids(ByVal p_grid As DataGridView) As String
        ' Column 1 holds the location id, so the result reads as "L1,L2,L3".
        Return String.Join(",", p_grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value))
    End Function
    Sub Pick(ByVal p_class As String)
        Type(Form.T_CLA, p_class, Form.DGV1)
    End Sub

    <Fact> Sub Open_ListsActiveLocationsAndNoneAssigned()
        Assert.Equal("L1,L2,L3", Ids(Form.DGV1))
        Assert.Equal(0, Form.DGV2.RowCount)
        Assert.Empty(Messages)
    End Sub

    ''' <summary>
    ''' C1 already has L1 assigned, so DGV1 offers only L2 and L3. An unknown class empties both
    ''' boxes and lists every location again.
    ''' </summary>
    <Fact> Sub TypedClass_LoadsItsLocations_UnknownOrInactiveClears()
        Pick("C1")
        Assert.Equal("Class One", Form.T_CLA_NAME.Text)
        Assert.Equal("L2,L3", Ids(Form.DGV1))
        Assert.Equal("L1", Ids(Form.DGV2))
        Pick("CX")
        Assert.Equal("", Form.T_CLA.Text & Form.T_CLA_NAME.Text)
        Assert.Equal("L1,L2,L3", Ids(Form.DGV1))
        Assert.Equal(0, Form.DGV2.RowCount)
    End Sub

    ''' <summary>
    ''' Covers three cases: no match warns and opens no list; a single match ("Two") fills C2
    ''' directly; several matches open the SHOW list, where a double-click on row 0 picks C1 and
    ''' closes the list.
    ''' </summary>
    <Fact> Sub EnterPopup_NoneWarns_OneIsTaken_SeveralArePicked()
        Form.T_CLA.Text = "nothing"
        Form.TextBox_KeyPress(Form.T_CLA, New KeyPressEventArgs(ChrW(Keys.Enter)))
        Assert.Equal({"No record found."}, Messages)
        Assert.Null(Form.Controls("SHOW"))
        Form.T_CLA.Text = "Two"
        Form.TextBox_KeyPress(Form.T_CLA, New KeyPressEventArgs(ChrW(Keys.Enter)))
        Assert.Equal("C2", Form.T_CLA.Text)
        Assert.Null(Form.Controls("SHOW"))
        Form.T_CLA.Text = "Class"
        Form.TextBox_KeyPress(Form.T_CLA, New KeyPressEventArgs(ChrW(Keys.Enter)))
        Dim grid As CustomDataGridView = CType(Form.Controls("SHOW"), SHOW).DGV
        Assert.Equal(2, grid.RowCount)
        grid.Rows(0).Selected = True
        Form.Temp_GridView_CellDoubleClick(grid, New DataGridViewCellEventArgs(0, 0))
        Assert.Equal("Class One", Form.T_CLA_NAME.Text)
        Assert.Equal("L1", Ids(Form.DGV2))
        Assert.Null(Form.Controls("SHOW"))
    End Sub

    <Fact> Sub ButtonDialog_PicksClass()
        PickInDialog(0)
        Form.B_CLA.PerformClick()
        Assert.Equal("C1", Form.T_CLA.Text)
        Assert.Equal("L1", Ids(Form.DGV2))
    End Sub

    <Fact> Sub Ticks_EnableTheButtons_AndMoveRows()
        Pick("C1")
        Assert.False(Form.B_ADD.Enabled)
        Assert.False(Form.B_REMOVE.Enabled)
        ' Setting the value in code must enable B_ADD just as a click would. Row 1 is L3, so after
        ' the move DGV1 keeps L2 and DGV2 holds L1 and L3.
        Form.DGV1.Rows(1).Cells(0).Value = True
        Assert.True(Form.B_ADD.Enabled)
        Form.B_ADD.PerformClick()
        Assert.Equal("L2", Ids(Form.DGV1))
        Assert.Equal("L1,L3", Ids(Form.DGV2))
        Assert.False(Form.B_ADD.Enabled)
        Assert.True(Form.B_REMOVE.Enabled)
        ' The tick box in the header ticks every row.
        Click(Form.DGV2.Controls.OfType(Of CheckBox).Single)
        Form.B_REMOVE.PerformClick()
        ' Removed rows are appended after the rows already in DGV1, so the order becomes L2, L1,
        ' L3.
        Assert.Equal("L2,L1,L3", Ids(Form.DGV1))
        Assert.Equal(0, Form.DGV2.RowCount)
        Assert.False(Form.B_REMOVE.Enabled)
    End Sub

    <Fact> Sub OneTick_EnablesItsButton_AndMovesThatRow()
        Pick("C1")
        ' Goes through CellContentClick, where EndEdit commits the tick at once.
        ContentClick(Form.DGV1, 1, 0)
        Assert.True(Form.B_ADD.Enabled)
        Form.B_ADD.PerformClick()
        Assert.Equal("L1,L3", Ids(Form.DGV2))
        ContentClick(Form.DGV2, 0, 0)
        Assert.True(Form.B_REMOVE.Enabled)
    End Sub

    ''' <summary>
    ''' Picking a class rebinds both grids, so this checks that column 0's empty header, column 1
    ''' read-only, column 2 editable, the width of 50 and the Fill mode all survive the rebinding.
    ''' </summary>
    <Fact> Sub ClassPick_KeepsTheColumnLayout()
        Pick("C1")
        For Each grid In {Form.DGV1, Form.DGV2}
            Assert.Equal("|True|False|50|Fill", grid.Columns(0).HeaderText & "|" & grid.Columns(1).ReadOnly & "|" & grid.Columns(2).ReadOnly & "|" & grid.Columns(0).Width & "|" & grid.Columns(2).AutoSizeMode.ToString)
        Next
    End Sub

    <Fact> Sub DescriptionTyped_EnterKeepsIt_AndSaveStoresIt()
        Pick("C1")
        ' Enter must commit the typed text so that Save stores it.
        TypeInCell(Form.DGV2.Rows(0).Cells(2), "Stage side", Keys.Enter)
        Form.M_SAVE.PerformClick()
        Assert.Equal("Stage side", Rows("SELECT var_desc FROM ame_mt_cla_loc")(0)(0))
    End Sub

    <Fact> Sub Save_ReplacesTheClassLocations()
        Pick("C1")
        ' After C1, row 0 of DGV1 is L2, so DGV2 becomes L1 then L2. L1 keeps its stored "Hall A".
        Form.DGV1.Rows(0).Cells(0).Value = True
        Form.B_ADD.PerformClick()
        Form.DGV2.Rows(1).Cells(2).Value = "Garden B"
        Form.M_SAVE.PerformClick()
        Assert.Equal({"Saved successfully."}, Messages)
        Dim saved = Rows("SELECT var_claid, var_locid, var_desc FROM ame_mt_cla_loc ORDER BY var_locid").Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray))
        Assert.Equal({"C1|L1|Hall A", "C1|L2|Garden B"}, saved)
        Click(Form.DGV2.Controls.OfType(Of CheckBox).Single)
        Form.B_REMOVE.PerformClick()
        Form.M_SAVE.PerformClick()
        Assert.Equal(0, Rows("SELECT * FROM ame_mt_cla_loc").Count)
    End Sub

    ''' <summary>
    ''' Both an empty class and the unknown CX are refused, so the one stored row stays.
    ''' </summary>
    <Fact> Sub Save_RefusesEmptyOrInactiveClass()
        Form.DGV1.Rows(0).Cells(0).Value = True
        Form.B_ADD.PerformClick()
        Form.M_SAVE.PerformClick()
        Form.T_CLA.Text = "CX"
        Form.M_SAVE.PerformClick()
        Assert.Equal({"The Class is not valid.", "The Class is not valid."}, Messages)
        Assert.Equal(1, Rows("SELECT * FROM ame_mt_cla_loc").Count)
    End Sub

    <Fact> Sub Save_DatabaseError_KeepsTheClassLocations()
        Pick("C1")
        ' The trigger makes every insert fail after the delete. The single row remains because
        ' both run in one transaction, and the database's error text becomes the message.
        MyExecute("CREATE TRIGGER ame_fail BEFORE INSERT ON ame_mt_cla_loc FOR EACH ROW SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Disk full'", {})
        Form.M_SAVE.PerformClick()
        Assert.Equal({"Disk full"}, Messages)
        Assert.Equal(1, Rows("SELECT * FROM ame_mt_cla_loc").Count)
    End Sub

    <Fact> Sub Close_ClosesTheScreen()
        Form.M_CLOSE.PerformClick()
        Assert.True(Form.IsDisposed)
        ' Closing disposes the screen and leaves no MDI children under the main window F.
        Assert.Empty(F.MdiChildren)
    End Sub
End Class
