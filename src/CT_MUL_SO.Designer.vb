<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CT_MUL_SO
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CT_MUL_SO))
        Me.MAIN = New System.Windows.Forms.MenuStrip()
        Me.M_PRINT = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_PO = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_CLOSE = New System.Windows.Forms.ToolStripMenuItem()
        Me.DGV1 = New CustomClass.CustomDataGridView()
        Me.T_CLA_NAME = New System.Windows.Forms.TextBox()
        Me.B_CLA = New System.Windows.Forms.Button()
        Me.L_CLA = New System.Windows.Forms.Label()
        Me.T_CLA = New System.Windows.Forms.TextBox()
        Me.T_DESC = New System.Windows.Forms.RichTextBox()
        Me.K_DESC = New System.Windows.Forms.CheckBox()
        Me.L_REP = New System.Windows.Forms.Label()
        Me.C_REP = New System.Windows.Forms.ComboBox()
        Me.MAIN.SuspendLayout()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MAIN
        '
        Me.MAIN.AllowMerge = False
        Me.MAIN.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.MAIN.Font = New System.Drawing.Font("Segoe UI Semibold", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MAIN.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_PO, Me.M_PRINT, Me.M_CLOSE})
        Me.MAIN.Location = New System.Drawing.Point(0, 0)
        Me.MAIN.Name = "MAIN"
        Me.MAIN.ShowItemToolTips = True
        Me.MAIN.Size = New System.Drawing.Size(964, 24)
        Me.MAIN.TabIndex = 0
        '
        'M_PRINT
        '
        Me.M_PRINT.Name = "M_PRINT"
        Me.M_PRINT.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.M_PRINT.Size = New System.Drawing.Size(44, 20)
        Me.M_PRINT.Text = "Print"
        Me.M_PRINT.ToolTipText = "Print selected sale order"
        '
        'M_PO
        '
        Me.M_PO.Name = "M_PO"
        Me.M_PO.Size = New System.Drawing.Size(92, 20)
        Me.M_PO.Text = "PO by Vendor"
        '
        'M_CLOSE
        '
        Me.M_CLOSE.Name = "M_CLOSE"
        Me.M_CLOSE.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.M_CLOSE.Size = New System.Drawing.Size(47, 20)
        Me.M_CLOSE.Text = "Close"
        '
        'DGV1
        '
        Me.DGV1.AllowUserToAddRows = False
        Me.DGV1.AllowUserToDeleteRows = False
        Me.DGV1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.DGV1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DGV1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DGV1.BackgroundColor = System.Drawing.Color.White
        Me.DGV1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DGV1.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DGV1.ColumnHeadersHeight = 24
        Me.DGV1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DGV1.GridColor = System.Drawing.SystemColors.Control
        Me.DGV1.IsDisplayRowNumber = True
        Me.DGV1.IsNumberDoubleFormatIndex = New String(-1) {}
        Me.DGV1.IsNumberDoubleIndex = New Integer(-1) {}
        Me.DGV1.IsNumberIntegerFormatIndex = New String(-1) {}
        Me.DGV1.IsNumberIntegerIndex = New Integer(-1) {}
        Me.DGV1.Location = New System.Drawing.Point(12, 63)
        Me.DGV1.Name = "DGV1"
        Me.DGV1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.Padding = New System.Windows.Forms.Padding(4)
        Me.DGV1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DGV1.RowHeadersWidth = 18
        Me.DGV1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DGV1.RowTemplate.Height = 24
        Me.DGV1.ShowButton = False
        Me.DGV1.ShowButtonImage = CType(resources.GetObject("DGV1.ShowButtonImage"), System.Drawing.Image)
        Me.DGV1.ShowButtonIndex = New Integer(-1) {}
        Me.DGV1.ShowEditingIcon = False
        Me.DGV1.Size = New System.Drawing.Size(940, 405)
        Me.DGV1.TabIndex = 7
        '
        'T_CLA_NAME
        '
        Me.T_CLA_NAME.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_CLA_NAME.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_CLA_NAME.Location = New System.Drawing.Point(692, 34)
        Me.T_CLA_NAME.MaxLength = 1000
        Me.T_CLA_NAME.Name = "T_CLA_NAME"
        Me.T_CLA_NAME.ReadOnly = True
        Me.T_CLA_NAME.Size = New System.Drawing.Size(260, 23)
        Me.T_CLA_NAME.TabIndex = 6
        Me.T_CLA_NAME.TabStop = False
        '
        'B_CLA
        '
        Me.B_CLA.Cursor = System.Windows.Forms.Cursors.Hand
        Me.B_CLA.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.B_CLA.FlatAppearance.BorderSize = 0
        Me.B_CLA.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Control
        Me.B_CLA.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Control
        Me.B_CLA.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.B_CLA.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_CLA.Image = CType(resources.GetObject("B_CLA.Image"), System.Drawing.Image)
        Me.B_CLA.Location = New System.Drawing.Point(666, 34)
        Me.B_CLA.Name = "B_CLA"
        Me.B_CLA.Size = New System.Drawing.Size(20, 23)
        Me.B_CLA.TabIndex = 5
        Me.B_CLA.TabStop = False
        Me.B_CLA.UseVisualStyleBackColor = True
        '
        'L_CLA
        '
        Me.L_CLA.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_CLA.Location = New System.Drawing.Point(414, 34)
        Me.L_CLA.Name = "L_CLA"
        Me.L_CLA.Size = New System.Drawing.Size(40, 23)
        Me.L_CLA.TabIndex = 3
        Me.L_CLA.Text = "Class"
        Me.L_CLA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'T_CLA
        '
        Me.T_CLA.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_CLA.Location = New System.Drawing.Point(460, 34)
        Me.T_CLA.MaxLength = 100
        Me.T_CLA.Name = "T_CLA"
        Me.T_CLA.Size = New System.Drawing.Size(200, 23)
        Me.T_CLA.TabIndex = 4
        '
        'T_DESC
        '
        Me.T_DESC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.T_DESC.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_DESC.Location = New System.Drawing.Point(12, 499)
        Me.T_DESC.Name = "T_DESC"
        Me.T_DESC.ShowSelectionMargin = True
        Me.T_DESC.Size = New System.Drawing.Size(940, 100)
        Me.T_DESC.TabIndex = 9
        Me.T_DESC.Text = ""
        '
        'K_DESC
        '
        Me.K_DESC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.K_DESC.AutoSize = True
        Me.K_DESC.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.K_DESC.Location = New System.Drawing.Point(12, 474)
        Me.K_DESC.Name = "K_DESC"
        Me.K_DESC.Size = New System.Drawing.Size(124, 19)
        Me.K_DESC.TabIndex = 8
        Me.K_DESC.Text = "Hide class remarks"
        Me.K_DESC.UseVisualStyleBackColor = True
        '
        'L_REP
        '
        Me.L_REP.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.L_REP.Location = New System.Drawing.Point(12, 33)
        Me.L_REP.Name = "L_REP"
        Me.L_REP.Size = New System.Drawing.Size(50, 23)
        Me.L_REP.TabIndex = 1
        Me.L_REP.Text = "Report"
        Me.L_REP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'C_REP
        '
        Me.C_REP.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.C_REP.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.C_REP.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.C_REP.FormattingEnabled = True
        Me.C_REP.Location = New System.Drawing.Point(68, 33)
        Me.C_REP.Name = "C_REP"
        Me.C_REP.Size = New System.Drawing.Size(340, 23)
        Me.C_REP.TabIndex = 2
        '
        'CT_MUL_SO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(964, 611)
        Me.Controls.Add(Me.L_REP)
        Me.Controls.Add(Me.C_REP)
        Me.Controls.Add(Me.T_DESC)
        Me.Controls.Add(Me.K_DESC)
        Me.Controls.Add(Me.T_CLA_NAME)
        Me.Controls.Add(Me.B_CLA)
        Me.Controls.Add(Me.L_CLA)
        Me.Controls.Add(Me.T_CLA)
        Me.Controls.Add(Me.MAIN)
        Me.Controls.Add(Me.DGV1)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "CT_MUL_SO"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = "CT_MUL_SO"
        Me.Text = "Combine Sale Order by Class"
        Me.MAIN.ResumeLayout(False)
        Me.MAIN.PerformLayout()
        CType(Me.DGV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MAIN As System.Windows.Forms.MenuStrip
    Friend WithEvents M_PRINT As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M_CLOSE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DGV1 As CustomClass.CustomDataGridView
    Friend WithEvents T_CLA_NAME As System.Windows.Forms.TextBox
    Friend WithEvents B_CLA As System.Windows.Forms.Button
    Friend WithEvents L_CLA As System.Windows.Forms.Label
    Friend WithEvents T_CLA As System.Windows.Forms.TextBox
    Friend WithEvents T_DESC As System.Windows.Forms.RichTextBox
    Friend WithEvents K_DESC As System.Windows.Forms.CheckBox
    Friend WithEvents M_PO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents L_REP As System.Windows.Forms.Label
    Friend WithEvents C_REP As System.Windows.Forms.ComboBox
End Class
