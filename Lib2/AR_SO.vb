Imports CustomClass

''' <summary>
''' The sale order screen: B_N shows the order at ARR_INDEX(OFFSET.AR_SO) of ame_ar_so, its header and its lines.
''' </summary>
Public Class AR_SO
    Inherits Form
    Public WithEvents B_N As New Button With {.Text = "Next"}
    ''' <summary>
    ''' These boxes only display values, so they are read-only; MOVE_N fills them.
    ''' </summary>
    Friend ReadOnly T_ID As New TextBox With {.ReadOnly = True}, T_LOC As New TextBox With {.ReadOnly = True}, T_STATUS As New TextBox With {.ReadOnly = True}
    Friend ReadOnly T_DESC As New TextBox With {.ReadOnly = True, .Width = 300}
    ReadOnly D_DATE As New DateTimePicker With {.Enabled = False}
    Friend ReadOnly DGV1 As New CustomDataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .IsDisplayRowNumber = True}

    Sub New()
        Name = "AR_SO" : Tag = "AR_SO" : Text = "Sale Order"
        Size = New Size(960, 500)
        Dim head As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34}
        head.Controls.AddRange({B_N, T_ID, T_LOC, D_DATE, T_STATUS, T_DESC})
        Controls.Add(DGV1)
        Controls.Add(head)
    End Sub
    Sub B_N_Click(ByVal sender As Object, ByVal e As EventArgs) Handles B_N.Click
        ' The five columns map in order to T_ID, T_LOC, D_DATE, T_STATUS and T_DESC. COALESCE
        ' turns a NULL description into empty text. With no conditions, the whole table is paged
        ' by var_id, and the first click shows the first order.
        MOVE_N("ame_ar_so T1", "T1.var_id, T1.var_locid, T1.dat_date, T1.var_status, COALESCE(T1.var_desc, '')", "T1.var_id", OFFSET.AR_SO, {T_ID, T_LOC, D_DATE, T_STATUS, T_DESC}, Nothing, 0)
        ' Reads T_ID.Text that MOVE_N has just filled, so it must come after it. When the table is
        ' empty, T_ID keeps its old text and the same lines are reloaded.
        DGV1.DataSource = GetTable("ame_ar_so_det T1", "T1.int_line AS `Line`, T2.var_name AS `Name of Food`, T1.dou_qty AS `Table`, T1.var_desc AS `Remark`",
                                   "LEFT JOIN ame_mt_ite T2 ON T2.var_id = T1.var_assid", {"T1.var_id", "=", T_ID.Text}, Nothing, "T1.int_line")
    End Sub
End Class
