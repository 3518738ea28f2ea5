Imports Xunit
Imports MySql.Data.MySqlClient
Imports CustomClass.CustomModule
<Assembly: CollectionBehavior(DisableTestParallelization:=True, MaxParallelThreads:=1)>

''' <summary>
''' Starts the program as its Main does (without the message loop), reloads db/schema.sql with the rows below,
''' records the messages instead of showing them (a Confirm is answered with Answer), and closes the main window
''' after each test.
''' </summary>
Public MustInherit Class ProgramTest
    Implements IDisposable
    Protected ReadOnly Messages As New List(Of String)
    Protected Answer As Boolean = True

    Sub New()
        FRM_MAIN.MyStart()
        ' The screens read their art beside the program, which under the test host is the host.
        Dim img As String = IO.Path.Combine(Application.StartupPath, "File", "IMG")
        IO.Directory.CreateDirectory(img)
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "File", "IMG", "Search.png"), IO.Path.Combine(img, "Search.png"), True)
        If IO.Directory.Exists(Attach_Path) Then IO.Directory.Delete(Attach_Path, True)
        Using con As New MySqlConnection(ConnectionString)
            Call New MySqlScript(con, IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql"))).Execute()
        End Using
        MyExecute("INSERT INTO ame_mt_cla VALUES ('C1', 'Class One', 'Old remark', 0), ('C2', 'Class Two', NULL, NULL), ('CX', 'Class Closed', NULL, 1);
            INSERT INTO ame_mt_loc VALUES ('L1', 'Hall', 0), ('L2', 'Garden', 0), ('L3', 'Roof', NULL), ('L9', 'Gone', 1);
            INSERT INTO ame_mt_cla_loc VALUES ('C1', 'L1', 'Hall A');
            INSERT INTO ame_ar_so VALUES ('SO1', 'L1', '2026-12-01', 'Open', 'Wedding'), ('SO2', 'L1', '2026-12-02', 'Open', NULL), ('SO3', 'L2', '2026-12-03', 'Open', NULL);
            INSERT INTO ame_ar_so_det VALUES ('SO1', 1, 'F1', 10, 'no chili'), ('SO2', 1, 'F2', 3, NULL), ('SO3', 1, 'F1', 5, NULL);
            INSERT INTO ame_mt_ite VALUES ('F1', 'Fried Rice', 'IA', 'PLATE', NULL, 0), ('F2', 'Soup', 'IA', 'BOWL', NULL, 0),
                ('I1', 'Rice', 'IP', 'KG', 'V1', 0), ('I2', 'Egg', 'IP', 'PCS', 'V2', 0), ('I3', 'Water', 'NIP', 'L', 'V1', 0);
            INSERT INTO ame_mt_ite_ass VALUES ('F1', 'I1', 0.25), ('F1', 'I2', 2), ('F2', 'I3', 1.5);
            INSERT INTO ame_mt_ite_uom VALUES ('I1', 'KG'), ('I1', 'G');
            INSERT INTO ame_mt_ven VALUES ('V1', 'Vendor One'), ('V2', 'Vendor Two');
            INSERT INTO ame_mt_rep VALUES ('so.rpt', 'Sale Order', 'AME'), ('other.rpt', 'Other', 'XYZ');", {})
        MessageHandler = Function(t, s)
                             Messages.Add(s)
                             Return Answer
                         End Function
        F.Show()
    End Sub

    ''' <summary>
    ''' Opens the screen of the main menu's item p_item, as a click on it does.
    ''' </summary>
    Protected Function Open(Of T As Form)(ByVal p_item As Integer) As T
        CType(F, FRM_MAIN).M_MAIN.Items(p_item).PerformClick()
        Return F.MdiChildren.OfType(Of T).Last
    End Function

    ''' <summary>
    ''' A mouse click on p_ctrl.
    ''' </summary>
    Protected Sub Click(ByVal p_ctrl As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(p_ctrl, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Types p_text into p_box and leaves it for p_next.
    ''' </summary>
    Protected Sub Type(ByVal p_box As TextBox, ByVal p_text As String, ByVal p_next As Control)
        p_box.Focus()
        p_box.Text = p_text
        p_next.Focus()
    End Sub

    ''' <summary>
    ''' A key pressed in p_ctrl: offered to the form's key handling first, as Windows Forms does, then KeyDown.
    ''' </summary>
    Protected Sub Key(ByVal p_ctrl As Control, ByVal p_key As Keys)
        Dim msg As Message = Message.Create(p_ctrl.Handle, &H100, New IntPtr(p_key), IntPtr.Zero)
        If Not p_ctrl.PreProcessMessage(msg) Then GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(p_ctrl, {New KeyEventArgs(p_key)})
    End Sub

    ''' <summary>
    ''' Types p_text into p_cell as a person does (the grid, then the cell's edit box, has the focus) and presses p_key.
    ''' </summary>
    Protected Sub TypeInCell(ByVal p_cell As DataGridViewCell, ByVal p_text As String, ByVal p_key As Keys)
        Dim grid As DataGridView = p_cell.DataGridView
        grid.Focus()
        grid.CurrentCell = p_cell
        grid.BeginEdit(True)
        grid.EditingControl.Text = p_text
        grid.EditingControl.Focus()
        Key(grid.EditingControl, p_key)
    End Sub

    ''' <summary>
    ''' A mouse click on the content (the tick box) of cell p_col of row p_row.
    ''' </summary>
    Protected Sub ContentClick(ByVal p_grid As DataGridView, ByVal p_row As Integer, ByVal p_col As Integer)
        p_grid.CurrentCell = p_grid.Rows(p_row).Cells(p_col)
        GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(p_grid, {New DataGridViewCellEventArgs(p_col, p_row)})
    End Sub

    Protected Function Rows(ByVal p_sql As String) As DataRowCollection
        Return MyFill(p_sql, {}).Tables(0).Rows
    End Function

    ''' <summary>
    ''' Runs p_act on the next modal form of type T once it shows, and closes it unless p_act did; what p_act
    ''' throws is added to Messages.
    ''' </summary>
    Protected Sub OnDialog(Of T As Form)(ByVal p_act As Action(Of T))
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                Dim d As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible)
                                If d Is Nothing Then Exit Sub
                                tm.Stop()
                                Try
                                    p_act(d)
                                Catch ex As Exception
                                    Messages.Add(ex.Message)
                                Finally
                                    If d.Visible Then d.Close()
                                End Try
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>
    ''' Picks row p_row of the next lookup DIALOG, as a double-click on it does.
    ''' </summary>
    Protected Sub PickInDialog(ByVal p_row As Integer)
        OnDialog(Of CustomClass.DIALOG)(Sub(d)
                                            d.DGV.Rows(p_row).Selected = True
                                            d.MyPick()
                                        End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        F.Close()
        MessageHandler = Nothing
    End Sub
End Class
