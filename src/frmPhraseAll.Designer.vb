<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPhraseAll
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.cmdLast = New System.Windows.Forms.ToolStripButton()
        Me.cmdHelp = New System.Windows.Forms.ToolStripButton()
        Me.cmdNext = New System.Windows.Forms.ToolStripButton()
        Me.TL = New System.Windows.Forms.Label()
        Me.TL1 = New System.Windows.Forms.Label()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.cmdUpdate = New System.Windows.Forms.ToolStripButton()
        Me.LINKB = New System.Windows.Forms.LinkLabel()
        Me.lblAcc = New System.Windows.Forms.Label()
        Me.CSelect = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.cmdFirst = New System.Windows.Forms.ToolStripButton()
        Me.cmdPrevious = New System.Windows.Forms.ToolStripButton()
        Me.cmdAdd = New System.Windows.Forms.ToolStripButton()
        Me.cmdEdit = New System.Windows.Forms.ToolStripButton()
        Me.cmdCancel = New System.Windows.Forms.ToolStripButton()
        Me.cmdDelete = New System.Windows.Forms.ToolStripButton()
        Me.Cquest = New System.Windows.Forms.ToolStripButton()
        Me.cmdClose = New System.Windows.Forms.ToolStripButton()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 62)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.ForeColor = System.Drawing.Color.White
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 62)
        '
        'cmdLast
        '
        Me.cmdLast.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLast.ForeColor = System.Drawing.Color.White
        Me.cmdLast.Image = My.Resources.Resources.resultset_last1
        Me.cmdLast.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdLast.Name = "cmdLast"
        Me.cmdLast.Size = New System.Drawing.Size(64, 59)
        Me.cmdLast.Text = "最後一筆"
        Me.cmdLast.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdHelp
        '
        Me.cmdHelp.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelp.ForeColor = System.Drawing.Color.White
        Me.cmdHelp.Image = My.Resources.Resources.Orb_help
        Me.cmdHelp.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdHelp.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(40, 59)
        Me.cmdHelp.Text = "教學"
        Me.cmdHelp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.cmdHelp.Visible = False
        '
        'cmdNext
        '
        Me.cmdNext.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNext.ForeColor = System.Drawing.Color.White
        Me.cmdNext.Image = My.Resources.Resources.resultset_next1
        Me.cmdNext.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(51, 59)
        Me.cmdNext.Text = "下一筆"
        Me.cmdNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'TL
        '
        Me.TL.BackColor = System.Drawing.Color.Transparent
        Me.TL.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TL.ForeColor = System.Drawing.Color.Black
        Me.TL.Location = New System.Drawing.Point(195, 71)
        Me.TL.Name = "TL"
        Me.TL.Size = New System.Drawing.Size(741, 50)
        Me.TL.TabIndex = 420
        Me.TL.Text = "只需輸入名稱或摘要，代碼系統自動產生。"
        Me.TL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TL1
        '
        Me.TL1.AutoSize = True
        Me.TL1.BackColor = System.Drawing.Color.DarkGray
        Me.TL1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TL1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TL1.Location = New System.Drawing.Point(375, 276)
        Me.TL1.Name = "TL1"
        Me.TL1.Size = New System.Drawing.Size(17, 18)
        Me.TL1.TabIndex = 421
        Me.TL1.Text = "0"
        Me.TL1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TL1.Visible = False
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripLabel1.BackgroundImage = My.Resources.Resources.LOGO
        Me.ToolStripLabel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ToolStripLabel1.Font = New System.Drawing.Font("微軟正黑體", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel1.ForeColor = System.Drawing.Color.Transparent
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(56, 59)
        Me.ToolStripLabel1.Text = "EZTOOL"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 16
        Me.ListBox1.Location = New System.Drawing.Point(8, 70)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(179, 660)
        Me.ListBox1.TabIndex = 418
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUpdate.ForeColor = System.Drawing.Color.White
        Me.cmdUpdate.Image = My.Resources.Resources.report_disk1
        Me.cmdUpdate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(40, 59)
        Me.cmdUpdate.Text = "更新"
        Me.cmdUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'LINKB
        '
        Me.LINKB.BackColor = System.Drawing.Color.Transparent
        Me.LINKB.LinkColor = System.Drawing.Color.Navy
        Me.LINKB.Location = New System.Drawing.Point(899, 70)
        Me.LINKB.Name = "LINKB"
        Me.LINKB.Size = New System.Drawing.Size(105, 22)
        Me.LINKB.TabIndex = 423
        Me.LINKB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAcc
        '
        Me.lblAcc.AutoSize = True
        Me.lblAcc.Location = New System.Drawing.Point(-1, 548)
        Me.lblAcc.Name = "lblAcc"
        Me.lblAcc.Size = New System.Drawing.Size(15, 16)
        Me.lblAcc.TabIndex = 422
        Me.lblAcc.Text = "0"
        Me.lblAcc.Visible = False
        '
        'CSelect
        '
        Me.CSelect.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CSelect.ForeColor = System.Drawing.Color.White
        Me.CSelect.Image = My.Resources.Resources.report_magnify1
        Me.CSelect.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CSelect.Name = "CSelect"
        Me.CSelect.Size = New System.Drawing.Size(40, 59)
        Me.CSelect.Text = "限定"
        Me.CSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.ToolStrip1.BackgroundImage = My.Resources.Resources.PageBG0021
        Me.ToolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ToolStrip1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripSeparator2, Me.cmdFirst, Me.cmdPrevious, Me.cmdNext, Me.cmdLast, Me.ToolStripSeparator1, Me.cmdAdd, Me.cmdEdit, Me.cmdCancel, Me.cmdUpdate, Me.cmdDelete, Me.CSelect, Me.Cquest, Me.cmdHelp, Me.cmdClose})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1014, 62)
        Me.ToolStrip1.TabIndex = 417
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'cmdFirst
        '
        Me.cmdFirst.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdFirst.ForeColor = System.Drawing.Color.White
        Me.cmdFirst.Image = My.Resources.Resources.resultset_first1
        Me.cmdFirst.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdFirst.Name = "cmdFirst"
        Me.cmdFirst.Size = New System.Drawing.Size(51, 59)
        Me.cmdFirst.Text = "第一筆"
        Me.cmdFirst.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdPrevious
        '
        Me.cmdPrevious.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrevious.ForeColor = System.Drawing.Color.White
        Me.cmdPrevious.Image = My.Resources.Resources.resultset_previous1
        Me.cmdPrevious.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdPrevious.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdPrevious.Name = "cmdPrevious"
        Me.cmdPrevious.Size = New System.Drawing.Size(51, 59)
        Me.cmdPrevious.Text = "上一筆"
        Me.cmdPrevious.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdAdd
        '
        Me.cmdAdd.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAdd.ForeColor = System.Drawing.Color.White
        Me.cmdAdd.Image = My.Resources.Resources.report_add1
        Me.cmdAdd.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(40, 59)
        Me.cmdAdd.Text = "新增"
        Me.cmdAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdEdit
        '
        Me.cmdEdit.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdEdit.ForeColor = System.Drawing.Color.White
        Me.cmdEdit.Image = My.Resources.Resources.report_edit1
        Me.cmdEdit.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(67, 59)
        Me.cmdEdit.Text = "新增 修改"
        Me.cmdEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdCancel
        '
        Me.cmdCancel.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.White
        Me.cmdCancel.Image = My.Resources.Resources.report_go1
        Me.cmdCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(40, 59)
        Me.cmdCancel.Text = "取消"
        Me.cmdCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdDelete
        '
        Me.cmdDelete.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDelete.ForeColor = System.Drawing.Color.White
        Me.cmdDelete.Image = My.Resources.Resources.report_delete1
        Me.cmdDelete.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(40, 59)
        Me.cmdDelete.Text = "刪除"
        Me.cmdDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Cquest
        '
        Me.Cquest.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Cquest.ForeColor = System.Drawing.Color.White
        Me.Cquest.Image = My.Resources.Resources.report_magnify1
        Me.Cquest.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.Cquest.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.Cquest.Name = "Cquest"
        Me.Cquest.Size = New System.Drawing.Size(40, 59)
        Me.Cquest.Text = "查詢"
        Me.Cquest.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'cmdClose
        '
        Me.cmdClose.Font = New System.Drawing.Font("微軟正黑體", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdClose.ForeColor = System.Drawing.Color.White
        Me.cmdClose.Image = My.Resources.Resources.door_in
        Me.cmdClose.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.cmdClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(40, 59)
        Me.cmdClose.Text = "關閉"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.75!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Transparent
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView1.Location = New System.Drawing.Point(192, 124)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(811, 420)
        Me.DataGridView1.TabIndex = 419
        '
        'frmPhraseAll
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Ez_Invtry
        Me.ClientSize = New System.Drawing.Size(1014, 736)
        Me.Controls.Add(Me.TL)
        Me.Controls.Add(Me.TL1)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.LINKB)
        Me.Controls.Add(Me.lblAcc)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.DataGridView1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPhraseAll"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmPhraseAll"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmdLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdHelp As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents TL As System.Windows.Forms.Label
    Friend WithEvents TL1 As System.Windows.Forms.Label
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents cmdUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents LINKB As System.Windows.Forms.LinkLabel
    Friend WithEvents lblAcc As System.Windows.Forms.Label
    Friend WithEvents CSelect As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents Cquest As System.Windows.Forms.ToolStripButton
    Friend WithEvents cmdClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
End Class
