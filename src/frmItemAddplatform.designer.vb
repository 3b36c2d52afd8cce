<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmItemAddplatform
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Labelcount1 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextA01 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.linkToExcel = New System.Windows.Forms.LinkLabel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtC01ref = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.Labelcount = New System.Windows.Forms.Label()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.txtPhoto = New System.Windows.Forms.TextBox()
        Me.TxtC31 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtA01 = New System.Windows.Forms.TextBox()
        Me.CK = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.A01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EZA01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EZC04 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EZC04N = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.EZC01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EZGP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EZC09 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EZQty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C07 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C08 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C09 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C03 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(140, 15)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 23)
        Me.Label14.TabIndex = 129
        Me.Label14.Text = "0"
        '
        'Labelcount1
        '
        Me.Labelcount1.BackColor = System.Drawing.Color.Transparent
        Me.Labelcount1.ForeColor = System.Drawing.Color.Black
        Me.Labelcount1.Location = New System.Drawing.Point(8, 679)
        Me.Labelcount1.Name = "Labelcount1"
        Me.Labelcount1.Size = New System.Drawing.Size(30, 24)
        Me.Labelcount1.TabIndex = 929
        Me.Labelcount1.Text = "    "
        Me.Labelcount1.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(13, 37)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(298, 23)
        Me.ProgressBar1.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(688, 628)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 74)
        Me.Label3.TabIndex = 928
        Me.Label3.Text = "    "
        Me.Label3.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(93, 14)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 23)
        Me.Label12.TabIndex = 128
        Me.Label12.Text = "/"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.ProgressBar1)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Location = New System.Drawing.Point(358, 193)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(319, 67)
        Me.Panel2.TabIndex = 387
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(16, 13)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(65, 23)
        Me.Label11.TabIndex = 127
        Me.Label11.Text = "0"
        '
        'TextA01
        '
        Me.TextA01.Location = New System.Drawing.Point(638, 799)
        Me.TextA01.Name = "TextA01"
        Me.TextA01.Size = New System.Drawing.Size(157, 22)
        Me.TextA01.TabIndex = 925
        Me.TextA01.TabStop = False
        Me.TextA01.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.CheckBox2)
        Me.GroupBox2.Controls.Add(Me.btnClose)
        Me.GroupBox2.Controls.Add(Me.linkToExcel)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TxtC01ref)
        Me.GroupBox2.Controls.Add(Me.Panel2)
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Controls.Add(Me.btnUpdate)
        Me.GroupBox2.Controls.Add(Me.Labelcount)
        Me.GroupBox2.Controls.Add(Me.DataGridView4)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(4, 13)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1002, 719)
        Me.GroupBox2.TabIndex = 927
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "XXXXXXXXXXXXXXX"
        '
        'CheckBox2
        '
        Me.CheckBox2.ForeColor = System.Drawing.Color.Black
        Me.CheckBox2.Location = New System.Drawing.Point(254, 60)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(256, 20)
        Me.CheckBox2.TabIndex = 934
        Me.CheckBox2.TabStop = False
        Me.CheckBox2.Text = "商品代碼預代【商品選項貨號】"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.BackgroundImage = My.Resources.Resources.black_icon2
        Me.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Black
        Me.btnClose.Location = New System.Drawing.Point(887, 26)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(101, 51)
        Me.btnClose.TabIndex = 933
        Me.btnClose.Text = "關閉"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'linkToExcel
        '
        Me.linkToExcel.BackColor = System.Drawing.Color.Transparent
        Me.linkToExcel.ForeColor = System.Drawing.Color.Black
        Me.linkToExcel.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.linkToExcel.Location = New System.Drawing.Point(339, 31)
        Me.linkToExcel.Name = "linkToExcel"
        Me.linkToExcel.Size = New System.Drawing.Size(57, 20)
        Me.linkToExcel.TabIndex = 932
        Me.linkToExcel.TabStop = True
        Me.linkToExcel.Text = "去除"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(-2, 26)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(170, 24)
        Me.Label4.TabIndex = 391
        Me.Label4.Text = "去除商品名稱內的描述"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC01ref
        '
        Me.TxtC01ref.ForeColor = System.Drawing.Color.Black
        Me.TxtC01ref.Location = New System.Drawing.Point(174, 28)
        Me.TxtC01ref.Name = "TxtC01ref"
        Me.TxtC01ref.Size = New System.Drawing.Size(159, 22)
        Me.TxtC01ref.TabIndex = 390
        '
        'CheckBox1
        '
        Me.CheckBox1.ForeColor = System.Drawing.Color.Black
        Me.CheckBox1.Location = New System.Drawing.Point(6, 60)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(79, 20)
        Me.CheckBox1.TabIndex = 375
        Me.CheckBox1.TabStop = False
        Me.CheckBox1.Text = "全選取"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.BackgroundImage = My.Resources.Resources.black_icon2
        Me.btnUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnUpdate.FlatAppearance.BorderSize = 0
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdate.ForeColor = System.Drawing.Color.Black
        Me.btnUpdate.Location = New System.Drawing.Point(727, 26)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(154, 51)
        Me.btnUpdate.TabIndex = 195
        Me.btnUpdate.Text = "新增商品至EzTooL"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'Labelcount
        '
        Me.Labelcount.ForeColor = System.Drawing.Color.Black
        Me.Labelcount.Location = New System.Drawing.Point(560, 50)
        Me.Labelcount.Name = "Labelcount"
        Me.Labelcount.Size = New System.Drawing.Size(144, 24)
        Me.Labelcount.TabIndex = 282
        Me.Labelcount.Text = "共 0 筆"
        Me.Labelcount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DataGridView4
        '
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.AllowUserToResizeRows = False
        Me.DataGridView4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CK, Me.A01, Me.EZA01, Me.EZC04, Me.EZC04N, Me.EZC01, Me.EZGP, Me.EZC09, Me.EZQty, Me.C07, Me.C10, Me.C08, Me.C09, Me.C14, Me.C02, Me.C03})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView4.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridView4.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView4.Location = New System.Drawing.Point(0, 86)
        Me.DataGridView4.MultiSelect = False
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.RowTemplate.Height = 24
        Me.DataGridView4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView4.Size = New System.Drawing.Size(989, 619)
        Me.DataGridView4.TabIndex = 190
        '
        'txtPhoto
        '
        Me.txtPhoto.Location = New System.Drawing.Point(340, 759)
        Me.txtPhoto.Name = "txtPhoto"
        Me.txtPhoto.Size = New System.Drawing.Size(404, 22)
        Me.txtPhoto.TabIndex = 921
        Me.txtPhoto.TabStop = False
        Me.txtPhoto.Visible = False
        '
        'TxtC31
        '
        Me.TxtC31.Location = New System.Drawing.Point(215, 750)
        Me.TxtC31.Name = "TxtC31"
        Me.TxtC31.Size = New System.Drawing.Size(67, 22)
        Me.TxtC31.TabIndex = 919
        Me.TxtC31.TabStop = False
        Me.TxtC31.Visible = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(577, 799)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 23)
        Me.Label9.TabIndex = 924
        Me.Label9.Text = "代號"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.Visible = False
        '
        'txtA01
        '
        Me.txtA01.Location = New System.Drawing.Point(108, 776)
        Me.txtA01.Name = "txtA01"
        Me.txtA01.Size = New System.Drawing.Size(88, 22)
        Me.txtA01.TabIndex = 923
        Me.txtA01.TabStop = False
        Me.txtA01.Visible = False
        '
        'CK
        '
        Me.CK.DataPropertyName = "CK"
        Me.CK.FalseValue = "0"
        Me.CK.FillWeight = 25.0!
        Me.CK.HeaderText = "選"
        Me.CK.Name = "CK"
        Me.CK.TrueValue = "1"
        Me.CK.Width = 30
        '
        'A01
        '
        Me.A01.DataPropertyName = "A01"
        Me.A01.HeaderText = "A01"
        Me.A01.Name = "A01"
        '
        'EZA01
        '
        Me.EZA01.DataPropertyName = "EZA01"
        Me.EZA01.FillWeight = 90.0!
        Me.EZA01.HeaderText = "EzTooL商品代碼"
        Me.EZA01.Name = "EZA01"
        Me.EZA01.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.EZA01.Width = 78
        '
        'EZC04
        '
        Me.EZC04.DataPropertyName = "EZC04"
        Me.EZC04.HeaderText = "EzTooL商品分類代碼"
        Me.EZC04.Name = "EZC04"
        Me.EZC04.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.EZC04.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.EZC04.Width = 78
        '
        'EZC04N
        '
        Me.EZC04N.DataPropertyName = "EZC04N"
        Me.EZC04N.HeaderText = "EzTooL商品分類"
        Me.EZC04N.Name = "EZC04N"
        '
        'EZC01
        '
        Me.EZC01.DataPropertyName = "EZC01"
        Me.EZC01.FillWeight = 200.0!
        Me.EZC01.HeaderText = "EzTooL商品名稱 ( 在商品分類按右鍵可代入上一個商品分類 )"
        Me.EZC01.Name = "EZC01"
        Me.EZC01.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.EZC01.Width = 78
        '
        'EZGP
        '
        Me.EZGP.DataPropertyName = "EZGP"
        Me.EZGP.HeaderText = "EzTooL組合品"
        Me.EZGP.Name = "EZGP"
        Me.EZGP.Visible = False
        '
        'EZC09
        '
        Me.EZC09.DataPropertyName = "EZC09"
        Me.EZC09.FillWeight = 80.0!
        Me.EZC09.HeaderText = "售價"
        Me.EZC09.Name = "EZC09"
        Me.EZC09.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.EZC09.Width = 46
        '
        'EZQty
        '
        Me.EZQty.DataPropertyName = "EZQty"
        Me.EZQty.FillWeight = 90.0!
        Me.EZQty.HeaderText = "庫存量"
        Me.EZQty.Name = "EZQty"
        Me.EZQty.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.EZQty.Visible = False
        Me.EZQty.Width = 62
        '
        'C07
        '
        Me.C07.DataPropertyName = "C07"
        Me.C07.HeaderText = "C07"
        Me.C07.Name = "C07"
        '
        'C10
        '
        Me.C10.DataPropertyName = "C10"
        Me.C10.HeaderText = "C10"
        Me.C10.Name = "C10"
        '
        'C08
        '
        Me.C08.DataPropertyName = "C08"
        Me.C08.HeaderText = "C08"
        Me.C08.Name = "C08"
        Me.C08.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'C09
        '
        Me.C09.DataPropertyName = "C09"
        Me.C09.HeaderText = "C09"
        Me.C09.Name = "C09"
        Me.C09.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'C14
        '
        Me.C14.DataPropertyName = "C14"
        Me.C14.HeaderText = "C14"
        Me.C14.Name = "C14"
        '
        'C02
        '
        Me.C02.DataPropertyName = "C02"
        Me.C02.HeaderText = "C02"
        Me.C02.Name = "C02"
        '
        'C03
        '
        Me.C03.DataPropertyName = "C03"
        Me.C03.HeaderText = "C03"
        Me.C03.Name = "C03"
        '
        'frmItemAddplatform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(1014, 735)
        Me.Controls.Add(Me.TextA01)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.txtPhoto)
        Me.Controls.Add(Me.TxtC31)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtA01)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Labelcount1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmItemAddplatform"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmItemAddplatform"
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Labelcount1 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextA01 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView4 As System.Windows.Forms.DataGridView
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents Labelcount As System.Windows.Forms.Label
    Friend WithEvents txtPhoto As System.Windows.Forms.TextBox
    Friend WithEvents TxtC31 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtA01 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtC01ref As System.Windows.Forms.TextBox
    Friend WithEvents linkToExcel As System.Windows.Forms.LinkLabel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CK As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents A01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EZA01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EZC04 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EZC04N As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents EZC01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EZGP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EZC09 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EZQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C07 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C08 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C09 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C02 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C03 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
