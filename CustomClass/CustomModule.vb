Imports MySql.Data.MySqlClient

Public Module CustomModule
#Region "Session"
    Public F As Form
    Public UID As String = ""
    Public Custom_Client As String = ""
    Public Modal As Boolean = False
    Public Attach_Path As String = ""
    ''' <summary>
    ''' Every command from MyCommand and every adapter from MySqlDataAdapter builds a new connection
    ''' from this text, so it must be set before any data call.
    ''' </summary>
    Public ConnectionString As String = ""
    ''' <summary>
    ''' When set, Loading_Message hands the text to it instead of a message box and returns its answer.
    ''' </summary>
    Public MessageHandler As Func(Of MSG_TYPE, String, Boolean)
#End Region
#Region "Enum"
    ''' <summary>
    ''' The order matters: Loading_Message gives the error icon to every value up to Error, which
    ''' covers Critical_Error and Error.
    ''' </summary>
    Enum MSG_TYPE
        Critical_Error = 0
        [Error] = 1
        Success = 2
        Warning = 3
        Save = 4
        Confirm = 5
    End Enum
    ''' <summary>
    ''' Each value is an index into Messages, so the numbers must stay 0 to 12 in the same order as
    ''' that array.
    ''' </summary>
    Enum MSG_KEY
        Save = 0
        Edit = 1
        Delete = 2
        [Error] = 3
        Confirm_Record = 4
        Confirm_DeleteRecord = 5
        No_Record = 6
        Success_Save = 7
        Exist = 8
        Err_0_NR_1 = 9
        Invalid = 10
        Permission = 11
        Err_No_Record = 12
    End Enum
    ''' <summary>
    ''' Each value is an index into ARR_INDEX, which has 101 slots, so a new value must stay below
    ''' 101.
    ''' </summary>
    Enum OFFSET
        AR_SO = 13
        PO_BY_VENDOR = 47
    End Enum
    Enum FrmRep
        Frm = 0
    End Enum
    ''' <summary>
    ''' MyPermission compares the name from ToString with var_right, so renaming a member changes
    ''' which rights rows match.
    ''' </summary>
    Enum Permission
        [New]
        Ability
        Add
        Edit
        Delete
        Print
    End Enum
    Enum ModuleType
        JOB
    End Enum
    Enum ActionType
        Add
        Edit
        Delete
    End Enum
    ''' <summary>
    ''' The current row of each paged screen (OFFSET); -1 before the first, so that MOVE_N shows the first row.
    ''' </summary>
    Public ARR_INDEX() As Integer = Enumerable.Repeat(-1, 101).ToArray
#End Region
#Region "Data"
    Function MyCommand(ByVal p_sql As String, ByVal p_param As IEnumerable(Of Object)) As MySqlCommand
        Dim cmd As New MySqlCommand(p_sql, New MySqlConnection(ConnectionString))
        Dim i As Integer = 0
        For Each v In p_param
            cmd.Parameters.AddWithValue("@P" & i, v)
            i += 1
        Next
        Return cmd
    End Function
    ''' <summary>
    ''' Turns {field, op, value, "AND"/"OR", field, op, value...} into a WHERE text; each value is added to
    ''' p_values and named by its place there (@P0, @P1...).
    ''' </summary>
    Function MyWhere(ByVal p_cond As Object(), ByVal p_values As List(Of Object)) As String
        ' No conditions means no WHERE text, so the query reaches every row of the table.
        If p_cond Is Nothing OrElse p_cond.Length = 0 Then Return ""
        Dim sql As String = " WHERE "
        ' Conditions come in groups of four. {"var_id", "=", "A1", "AND", "var_status", "=", "N"}
        ' on an empty list gives " WHERE var_id = @P0 AND var_status = @P1" and the list {A1, N}.
        ' Because the name comes from p_values.Count, values already in the list keep their
        ' numbers and the condition values continue after them.
        For i As Integer = 0 To p_cond.Length - 1 Step 4
            sql &= p_cond(i) & " " & p_cond(i + 1) & " @P" & p_values.Count
            p_values.Add(p_cond(i + 2))
            If i + 3 < p_cond.Length Then sql &= " " & p_cond(i + 3) & " "
        Next
        Return sql
    End Function
    ''' <summary>
    ''' The adapter's Fill opens the closed connection and closes it again, so no Open is needed
    ''' here.
    ''' </summary>
    Function MyFill(ByVal p_sql As String, ByVal p_values As IEnumerable(Of Object)) As DataSet
        Dim ds As New DataSet
        Using cmd = MyCommand(p_sql, p_values)
            Call New MySqlDataAdapter(cmd).Fill(ds)
        End Using
        Return ds
    End Function
    ''' <summary>
    ''' Returns the first column of the first row, or Nothing when there are no rows. The connection
    ''' is closed even when the query throws.
    ''' </summary>
    Function MyExecute(ByVal p_sql As String, ByVal p_values As IEnumerable(Of Object)) As Object
        Using cmd = MyCommand(p_sql, p_values)
            cmd.Connection.Open()
            Try
                Return cmd.ExecuteScalar()
            Finally
                cmd.Connection.Close()
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Values of name/value pairs ("P1", v1, "P2", v2...), in order.
    ''' </summary>
    Function MyPairValues(ByVal p_pairs As Object()) As List(Of Object)
        ' Takes the odd-place items. Integer division drops a trailing name that has no value, so
        ' five items give two values.
        Return Enumerable.Range(0, p_pairs.Length \ 2).Select(Function(i) p_pairs(i * 2 + 1)).ToList
    End Function
    ''' <summary>
    ''' The parameter names of p_values: "@P0, @P1...".
    ''' </summary>
    Function MyMarks(ByVal p_values As List(Of Object)) As String
        ' Only the count of p_values matters; the values themselves are not read.
        Return String.Join(", ", p_values.Select(Function(v, i) "@P" & i))
    End Function
    Function GetProcedure(ByVal p_name As String, ByVal ParamArray p_pairs As Object()) As DataSet
        Dim values = MyPairValues(p_pairs)
        Return MyFill("CALL " & p_name & "(" & MyMarks(values) & ")", values)
    End Function
    Function GetFunction(ByVal p_name As String, ByVal ParamArray p_pairs As Object()) As Object
        Dim values = MyPairValues(p_pairs)
        Return MyExecute("SELECT " & p_name & "(" & MyMarks(values) & ")", values)
    End Function
    ''' <summary>
    ''' p_join goes before the WHERE text. Only the first result set is returned.
    ''' </summary>
    Function GetTable(ByVal p_table As String, ByVal p_field As String, ByVal p_join As String, ByVal p_cond As Object(), ByVal p_group As String, ByVal p_order As String) As DataTable
        Dim values As New List(Of Object)
        Dim sql As String = "SELECT " & p_field & " FROM " & p_table & " " & p_join & MyWhere(p_cond, values)
        If Not String.IsNullOrEmpty(p_group) Then sql &= " GROUP BY " & p_group
        If Not String.IsNullOrEmpty(p_order) Then sql &= " ORDER BY " & p_order
        Return MyFill(sql, values).Tables(0)
    End Function
    Sub InsertTable(ByVal p_table As String, ByVal ParamArray p_pairs As Object())
        Dim values = MyPairValues(p_pairs)
        ' The field names are the even-place items, counted from the values, so a trailing
        ' unpaired name is left out. ("t", "a", 1, "b", 2) gives "INSERT INTO t (a, b) VALUES
        ' (@P0, @P1)".
        Dim fields = Enumerable.Range(0, values.Count).Select(Function(i) p_pairs(i * 2))
        MyExecute("INSERT INTO " & p_table & " (" & String.Join(", ", fields) & ") VALUES (" & MyMarks(values) & ")", values)
    End Sub
    Sub UpdateTable(ByVal p_table As String, ByVal p_cond As Object(), ByVal ParamArray p_pairs As Object())
        Dim values = MyPairValues(p_pairs)
        ' The SET values take @P0 onward. MyWhere then appends the condition values to the same
        ' list, so one pair and one condition give "UPDATE t SET a = @P0 WHERE id = @P1".
        Dim sets = Enumerable.Range(0, values.Count).Select(Function(i) p_pairs(i * 2) & " = @P" & i)
        Dim sql As String = "UPDATE " & p_table & " SET " & String.Join(", ", sets)
        MyExecute(sql & MyWhere(p_cond, values), values)
    End Sub
    ''' <summary>
    ''' Deletes the rows of p_table that match p_cond, then runs p_da.Update(p_rows), in one transaction on p_da's
    ''' connection: when the update fails, the deleted rows stay and the error is thrown on.
    ''' </summary>
    Sub DeleteTableAndUpdate(ByVal p_da As MySqlDataAdapter, ByVal p_rows As DataTable, ByVal p_table As String, ByVal ParamArray p_cond As Object())
        Dim values As New List(Of Object)
        Using cmd = MyCommand("DELETE FROM " & p_table & MyWhere(p_cond, values), values)
            ' Uses the adapter's connection in place of the new one, so the delete and p_da.Update
            ' run on one connection inside the transaction begun below.
            cmd.Connection = p_da.SelectCommand.Connection
            cmd.Connection.Open()
            Try
                cmd.Transaction = cmd.Connection.BeginTransaction
                cmd.ExecuteNonQuery()
                p_da.Update(p_rows)
                ' Commit is reached only when both the delete and the update succeed. Close in
                ' Finally runs on both paths.
                cmd.Transaction.Commit()
            Finally
                cmd.Connection.Close()
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' True when a row matches p_cond; with p_message an "already exists" message names p_text(0) and p_text(1).
    ''' </summary>
    Function Exist(ByVal p_table As String, ByVal p_field As String, ByVal p_cond As Object(), ByVal p_text As String(), ByVal p_message As Boolean) As Boolean
        Dim values As New List(Of Object)
        ' LIMIT 1 is enough because only the presence of a row is tested.
        Dim found As Boolean = MyFill("SELECT " & p_field & " FROM " & p_table & MyWhere(p_cond, values) & " LIMIT 1", values).Tables(0).Rows.Count > 0
        ' p_text fills {0} and {1} of "The {0} {1} already exists."
        If found And p_message Then Loading_Message(MSG_TYPE.Warning, MSG_KEY.Exist, p_text)
        Return found
    End Function
    ''' <summary>
    ''' True, with a message and the focus on p_box, when no row of p_table matches p_cond.
    ''' </summary>
    Function InvalidTextBoxDatabase(ByVal p_box As TextBox, ByVal p_caption As String(), ByVal p_table As String, ByVal p_field As String, ByVal ParamArray p_cond As Object()) As Boolean
        ' Exist is called with its message off, so the Invalid message is the only one shown.
        ' p_caption fills "The {0} is not valid."
        If Exist(p_table, p_field, p_cond, p_caption, False) Then Return False
        Loading_Message(MSG_TYPE.Warning, MSG_KEY.Invalid, p_caption)
        p_box.Focus()
        Return True
    End Function
    ''' <summary>
    ''' Fills p_ds with the empty schema of each table and returns an adapter per table, ready for a MySqlCommandBuilder.
    ''' </summary>
    Function MySqlDataAdapter(ByVal p_tables As String(), ByVal p_name As String, ByVal p_fields As String(), ByRef p_ds As DataSet) As MySqlDataAdapter()
        ' p_ds is replaced by a new DataSet named p_name. FillSchema adds each table's columns and
        ' keys under the table's own name but no rows. An empty p_fields selects *.
        p_ds = New DataSet(p_name)
        Dim list As New List(Of MySqlDataAdapter)
        For Each t In p_tables
            ' Each adapter gets its own new connection.
            Dim da As New MySqlDataAdapter("SELECT " & If(p_fields.Length = 0, "*", String.Join(", ", p_fields)) & " FROM " & t, New MySqlConnection(ConnectionString))
            da.FillSchema(p_ds, SchemaType.Source, t)
            list.Add(da)
        Next
        Return list.ToArray
    End Function
#End Region
#Region "Pagination"
    ''' <summary>
    ''' The position just before p_id in p_table ordered by var_id, so that MOVE_N shows p_id.
    ''' </summary>
    Function INDEX_NUM(ByVal p_table As String, ByVal p_id As Object, ByVal p_cond As String) As Integer
        ' Counts the rows whose var_id is below p_id and subtracts one. With ids A, B, C and p_id
        ' C the count is 2 and the result is 1; MOVE_N then moves to 2, which is C. This holds
        ' only when the screen is ordered by var_id under the same condition. p_cond is raw SQL
        ' joined with AND.
        Return CInt(MyExecute("SELECT COUNT(*) FROM " & p_table & " WHERE var_id < @P0" & If(p_cond = "", "", " AND " & p_cond), {p_id})) - 1
    End Function
    Sub MOVE_F(ByVal p_table As String, ByVal p_field As String, ByVal p_order As String, ByVal p_offset As OFFSET, ByVal p_ctrl As Control(), ByVal p_cond As Object(), ByVal p_type As Integer)
        MyMove(p_table, p_field, p_order, p_offset, p_ctrl, p_cond, Function(i, n) 0)
    End Sub
    Sub MOVE_P(ByVal p_table As String, ByVal p_field As String, ByVal p_order As String, ByVal p_offset As OFFSET, ByVal p_ctrl As Control(), ByVal p_cond As Object(), ByVal p_type As Integer)
        ' From -1 or 0 the result stays 0, the first row.
        MyMove(p_table, p_field, p_order, p_offset, p_ctrl, p_cond, Function(i, n) Math.Max(i - 1, 0))
    End Sub
    Sub MOVE_N(ByVal p_table As String, ByVal p_field As String, ByVal p_order As String, ByVal p_offset As OFFSET, ByVal p_ctrl As Control(), ByVal p_cond As Object(), ByVal p_type As Integer)
        ' From -1 this gives 0. At the last row it stays there: n = 3 and i = 2 give 2.
        MyMove(p_table, p_field, p_order, p_offset, p_ctrl, p_cond, Function(i, n) Math.Min(i + 1, n - 1))
    End Sub
    Sub MOVE_L(ByVal p_table As String, ByVal p_field As String, ByVal p_order As String, ByVal p_offset As OFFSET, ByVal p_ctrl As Control(), ByVal p_cond As Object(), ByVal p_type As Integer)
        MyMove(p_table, p_field, p_order, p_offset, p_ctrl, p_cond, Function(i, n) n - 1)
    End Sub
    ''' <summary>
    ''' Moves ARR_INDEX(p_offset) to p_next(position, count) and shows that row in p_ctrl, one column a control.
    ''' </summary>
    Sub MyMove(ByVal p_table As String, ByVal p_field As String, ByVal p_order As String, ByVal p_offset As OFFSET, ByVal p_ctrl As Control(), ByVal p_cond As Object(), ByVal p_next As Func(Of Integer, Integer, Integer))
        Dim values As New List(Of Object)
        Dim where As String = MyWhere(p_cond, values)
        ' The count and the fetch use the same WHERE text and values, so the offset stays within
        ' the rows that match.
        Dim count As Integer = CInt(MyExecute("SELECT COUNT(*) FROM " & p_table & where, values))
        ' With no matching rows nothing changes: ARR_INDEX and the controls keep their values.
        If count = 0 Then Exit Sub
        ARR_INDEX(p_offset) = p_next(ARR_INDEX(p_offset), count)
        ' "LIMIT offset, 1" fetches the single row at the new position in p_order.
        Dim row As DataRow = MyFill("SELECT " & p_field & " FROM " & p_table & where & " ORDER BY " & p_order & " LIMIT " & ARR_INDEX(p_offset) & ", 1", values).Tables(0).Rows(0)
        ' Control i takes column i of the row, so p_field must list its columns in the same order
        ' as p_ctrl.
        For i As Integer = 0 To p_ctrl.Length - 1
            If TypeOf p_ctrl(i) Is DateTimePicker Then
                CType(p_ctrl(i), DateTimePicker).Value = row(i)
            Else
                ' NullOK turns a NULL column into empty text.
                p_ctrl(i).Text = NullOK(row(i))
            End If
        Next
    End Sub
#End Region
#Region "Rights and log"
    ''' <summary>
    ''' True, with a message, when UID lacks p_permission on p_form.
    ''' </summary>
    Function MyPermission(ByVal p_frmrep As FrmRep, ByVal p_permission As Permission, ByVal p_form As String) As Boolean
        ' The user has the right when a row of ame_sys_right matches UID, the form and the right's
        ' name. The function returns True when the right is missing, so callers stop on True.
        If Exist("ame_sys_right", "var_right", {"var_userid", "=", UID, "AND", "var_form", "=", p_form, "AND", "var_right", "=", p_permission.ToString}, {}, False) Then Return False
        Loading_Message(MSG_TYPE.Warning, MSG_KEY.Permission, p_permission.ToString, p_form)
        Return True
    End Function
    Sub MyLog(ByVal p_module As ModuleType, ByVal p_action As ActionType, ByVal p_id As String)
        ' Logs the user in UID and the local time from Now.
        InsertTable("ame_sys_log", "var_module", p_module.ToString, "var_action", p_action.ToString, "var_docid", p_id, "var_userid", UID, "dat_date", Now)
    End Sub
#End Region
#Region "Message and controls"
    ''' <summary>
    ''' The position of each text matches its MSG_KEY. The "{0}" entries pass the caller's text
    ''' through unchanged.
    ''' </summary>
    ReadOnly Messages As String() = {"The {0} {1} has been saved.", "The {0} {1} has been updated.", "The {0} {1} has been deleted.", "{0}",
        "This {0} does not exist.", "Delete the {0} {1}?", "No record found.", "Saved successfully.", "The {0} {1} already exists.", "{0}",
        "The {0} is not valid.", "You have no {0} right on {1}.", "No record found."}
    ''' <summary>
    ''' Shows the message of p_key filled with p_args; True when a Confirm is answered Yes.
    ''' </summary>
    Function Loading_Message(ByVal p_type As MSG_TYPE, ByVal p_key As MSG_KEY, ByVal ParamArray p_args As Object()) As Boolean
        ' Two empty strings are appended so that texts with {1} still format when one argument is
        ' given: {"Class"} becomes {"Class", "", ""}.
        Dim text As String = String.Format(Messages(p_key), p_args.Concat({"", ""}).ToArray)
        ' The handler replaces the message box completely, and its answer is returned as it is.
        If MessageHandler IsNot Nothing Then Return MessageHandler(p_type, text)
        ' Confirm gets Question; Critical_Error and Error get Error; Warning gets Warning; Success
        ' and Save get Information.
        Dim icon As MessageBoxIcon = If(p_type = MSG_TYPE.Confirm, MessageBoxIcon.Question, If(p_type <= MSG_TYPE.Error, MessageBoxIcon.Error, If(p_type = MSG_TYPE.Warning, MessageBoxIcon.Warning, MessageBoxIcon.Information)))
        ' Only Confirm offers Yes and No. Every other type shows OK alone, so it returns False.
        Return MessageBox.Show(text, p_type.ToString, If(p_type = MSG_TYPE.Confirm, MessageBoxButtons.YesNo, MessageBoxButtons.OK), icon) = DialogResult.Yes
    End Function
    Sub EnableCtrl(ByVal p_enable As Boolean, ByVal ParamArray p_ctrl As Object())
        For Each c In p_ctrl
            ' The call is late-bound, so each item needs an Enabled property or it fails at run
            ' time.
            c.Enabled = p_enable
        Next
    End Sub
    ''' <summary>
    ''' Empties text boxes, sets date pickers to today and, with p_label, empties labels.
    ''' </summary>
    Sub ClearCtrl(ByVal p_ctrl As Control(), ByVal p_label As Boolean)
        For Each c In p_ctrl
            If TypeOf c Is DateTimePicker Then
                CType(c, DateTimePicker).Value = Today
            ElseIf p_label Or Not TypeOf c Is Label Then
                c.Text = ""
            End If
        Next
    End Sub
    Function NullOK(ByVal p_value As Object) As String
        If IsNothing(p_value) OrElse IsDBNull(p_value) Then Return ""
        Return CStr(p_value)
    End Function
    Function ToBoolean(ByVal p_value As Object) As Boolean
        If IsNothing(p_value) OrElse IsDBNull(p_value) Then Return False
        Return CBool(p_value)
    End Function
    Function ToDouble(ByVal p_value As Object, ByVal p_decimal As Integer) As Double
        ' Non-numeric input, including Nothing, gives 0.
        If Not IsNumeric(p_value) Then Return 0
        ' Midpoints round away from zero: 2.5 with 0 decimals gives 3, and -2.5 gives -3.
        Return Math.Round(CDbl(p_value), p_decimal, MidpointRounding.AwayFromZero)
    End Function
    Sub MyIcon(ByVal p_form As Form)
        ' Before F is set, the form keeps its own icon.
        If F IsNot Nothing Then p_form.Icon = F.Icon
    End Sub
    Function GetChild(ByVal p_name As String, ByVal p_tag As String) As Form
        ' A child must match both the form name and the Tag text. This needs F to be set, and it
        ' returns Nothing when no child matches.
        Return F.MdiChildren.FirstOrDefault(Function(c) c.Name = p_name And NullOK(c.Tag) = p_tag)
    End Function
    ''' <summary>
    ''' Shows an image on p_item while the attachments folder holds files for p_key.
    ''' </summary>
    Sub MyAttachFile(ByVal p_key As String, ByVal p_status As String, ByVal p_item As ToolStripMenuItem)
        ' Backslashes in the key become the platform separator, so "AR_SO\A1" is a nested folder
        ' on every platform.
        Dim folder As String = IO.Path.Combine(Attach_Path, p_key.Replace("\"c, IO.Path.DirectorySeparatorChar))
        ' Only files directly in the folder count. When there is at least one, the item gets a
        ' blank 16x16 bitmap.
        p_item.Image = If(IO.Directory.Exists(folder) AndAlso IO.Directory.GetFiles(folder).Length > 0, New Bitmap(16, 16), Nothing)
    End Sub
#End Region
End Module
