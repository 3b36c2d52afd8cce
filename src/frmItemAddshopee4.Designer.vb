<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmItemAddshopee4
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.myRS = New System.Windows.Forms.BindingSource(Me.components)
        Me.TxtItem = New System.Windows.Forms.TextBox()
        Me.ComboAPID = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnOut = New System.Windows.Forms.Button()
        Me.AA03 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.A01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C03 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C07 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C08 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C09 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C01 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.C01Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.spState = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtA01 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboItem = New System.Windows.Forms.ComboBox()
        Me.lblcount = New System.Windows.Forms.Label()
        Me.ComboWh = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Txt_SpItemM = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Txt_SpItemS = New System.Windows.Forms.TextBox()
        Me.TxtItem1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ComboItemType = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        CType(Me.myRS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(410, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 23)
        Me.Label1.TabIndex = 490
        Me.Label1.Text = "蝦皮商品名稱"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtItem
        '
        Me.TxtItem.ForeColor = System.Drawing.Color.Black
        Me.TxtItem.Location = New System.Drawing.Point(531, 26)
        Me.TxtItem.Name = "TxtItem"
        Me.TxtItem.Size = New System.Drawing.Size(158, 22)
        Me.TxtItem.TabIndex = 491
        '
        'ComboAPID
        '
        Me.ComboAPID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAPID.ForeColor = System.Drawing.Color.Black
        Me.ComboAPID.FormattingEnabled = True
        Me.ComboAPID.Location = New System.Drawing.Point(183, 26)
        Me.ComboAPID.Name = "ComboAPID"
        Me.ComboAPID.Size = New System.Drawing.Size(179, 24)
        Me.ComboAPID.TabIndex = 489
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(6, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(171, 23)
        Me.Label8.TabIndex = 488
        Me.Label8.Text = "蝦皮商店"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnClose
        '
        Me.btnClose.BackgroundImage = My.Resources.Resources.black_icon2
        Me.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Black
        Me.btnClose.Location = New System.Drawing.Point(888, 12)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(104, 42)
        Me.btnClose.TabIndex = 487
        Me.btnClose.Text = "儲存關閉"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(248, 144)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(602, 32)
        Me.ProgressBar1.TabIndex = 486
        '
        'btnOut
        '
        Me.btnOut.BackgroundImage = My.Resources.Resources.black_icon2
        Me.btnOut.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOut.FlatAppearance.BorderSize = 0
        Me.btnOut.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOut.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOut.ForeColor = System.Drawing.Color.Black
        Me.btnOut.Location = New System.Drawing.Point(856, 139)
        Me.btnOut.Name = "btnOut"
        Me.btnOut.Size = New System.Drawing.Size(127, 43)
        Me.btnOut.TabIndex = 485
        Me.btnOut.Text = "匯出Excel"
        Me.btnOut.UseVisualStyleBackColor = True
        '
        'AA03
        '
        Me.AA03.AutoSize = True
        Me.AA03.BackColor = System.Drawing.Color.Transparent
        Me.AA03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.AA03.Font = New System.Drawing.Font("Arial", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AA03.ForeColor = System.Drawing.Color.Black
        Me.AA03.Location = New System.Drawing.Point(370, 244)
        Me.AA03.Name = "AA03"
        Me.AA03.Size = New System.Drawing.Size(184, 34)
        Me.AA03.TabIndex = 484
        Me.AA03.Text = "讀取中.........."
        Me.AA03.UseCompatibleTextRendering = True
        Me.AA03.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.A01, Me.C02, Me.C03, Me.C07, Me.C10, Me.C08, Me.C09, Me.C01, Me.C01Name, Me.C14, Me.spState})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 9.75!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView1.Location = New System.Drawing.Point(3, 188)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(998, 492)
        Me.DataGridView1.TabIndex = 493
        '
        'A01
        '
        Me.A01.DataPropertyName = "蝦皮碼A"
        Me.A01.Frozen = True
        Me.A01.HeaderText = "A01"
        Me.A01.Name = "A01"
        Me.A01.ReadOnly = True
        '
        'C02
        '
        Me.C02.DataPropertyName = "蝦皮碼B"
        Me.C02.Frozen = True
        Me.C02.HeaderText = "C02"
        Me.C02.Name = "C02"
        Me.C02.ReadOnly = True
        '
        'C03
        '
        Me.C03.DataPropertyName = "蝦皮碼C"
        Me.C03.Frozen = True
        Me.C03.HeaderText = "C03"
        Me.C03.Name = "C03"
        Me.C03.ReadOnly = True
        '
        'C07
        '
        Me.C07.DataPropertyName = "蝦皮商品名稱"
        Me.C07.HeaderText = "C07"
        Me.C07.Name = "C07"
        Me.C07.ReadOnly = True
        '
        'C10
        '
        Me.C10.DataPropertyName = "規格名稱"
        Me.C10.HeaderText = "C10"
        Me.C10.Name = "C10"
        Me.C10.ReadOnly = True
        '
        'C08
        '
        Me.C08.DataPropertyName = "主商品貨號"
        Me.C08.HeaderText = "C08"
        Me.C08.Name = "C08"
        Me.C08.ReadOnly = True
        '
        'C09
        '
        Me.C09.DataPropertyName = "商品選項貨號"
        Me.C09.HeaderText = "C09"
        Me.C09.Name = "C09"
        Me.C09.ReadOnly = True
        '
        'C01
        '
        Me.C01.DataPropertyName = "EZ商品代號"
        Me.C01.HeaderText = "C01"
        Me.C01.Name = "C01"
        Me.C01.ReadOnly = True
        Me.C01.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.C01.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'C01Name
        '
        Me.C01Name.DataPropertyName = "EZ商品名稱"
        Me.C01Name.HeaderText = "C01Name"
        Me.C01Name.Name = "C01Name"
        Me.C01Name.ReadOnly = True
        '
        'C14
        '
        Me.C14.DataPropertyName = "蝦皮商店"
        Me.C14.HeaderText = "C14"
        Me.C14.Name = "C14"
        Me.C14.ReadOnly = True
        '
        'spState
        '
        Me.spState.DataPropertyName = "spState"
        Me.spState.HeaderText = "spState"
        Me.spState.Name = "spState"
        Me.spState.ReadOnly = True
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(486, 471)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 23)
        Me.Label9.TabIndex = 482
        Me.Label9.Text = "代號"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.Visible = False
        '
        'TxtA01
        '
        Me.TxtA01.ForeColor = System.Drawing.Color.Black
        Me.TxtA01.Location = New System.Drawing.Point(547, 471)
        Me.TxtA01.Name = "TxtA01"
        Me.TxtA01.Size = New System.Drawing.Size(158, 22)
        Me.TxtA01.TabIndex = 483
        Me.TxtA01.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(6, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(171, 23)
        Me.Label2.TabIndex = 494
        Me.Label2.Text = "蝦皮比對EzTooL商品"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboItem
        '
        Me.ComboItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboItem.ForeColor = System.Drawing.Color.Black
        Me.ComboItem.FormattingEnabled = True
        Me.ComboItem.Location = New System.Drawing.Point(183, 80)
        Me.ComboItem.Name = "ComboItem"
        Me.ComboItem.Size = New System.Drawing.Size(179, 24)
        Me.ComboItem.TabIndex = 495
        '
        'lblcount
        '
        Me.lblcount.BackColor = System.Drawing.Color.Transparent
        Me.lblcount.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcount.ForeColor = System.Drawing.Color.Black
        Me.lblcount.Location = New System.Drawing.Point(710, 97)
        Me.lblcount.Name = "lblcount"
        Me.lblcount.Size = New System.Drawing.Size(287, 20)
        Me.lblcount.TabIndex = 496
        Me.lblcount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboWh
        '
        Me.ComboWh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboWh.ForeColor = System.Drawing.Color.Black
        Me.ComboWh.FormattingEnabled = True
        Me.ComboWh.Location = New System.Drawing.Point(153, 140)
        Me.ComboWh.Name = "ComboWh"
        Me.ComboWh.Size = New System.Drawing.Size(88, 24)
        Me.ComboWh.TabIndex = 498
        '
        'Button1
        '
        Me.Button1.BackgroundImage = My.Resources.Resources.black_icon2
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(728, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(154, 43)
        Me.Button1.TabIndex = 518
        Me.Button1.Text = "查詢"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(393, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(132, 23)
        Me.Label3.TabIndex = 519
        Me.Label3.Text = "蝦皮主商品貨號"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Txt_SpItemM
        '
        Me.Txt_SpItemM.ForeColor = System.Drawing.Color.Black
        Me.Txt_SpItemM.Location = New System.Drawing.Point(531, 80)
        Me.Txt_SpItemM.Name = "Txt_SpItemM"
        Me.Txt_SpItemM.Size = New System.Drawing.Size(158, 22)
        Me.Txt_SpItemM.TabIndex = 520
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(381, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(144, 23)
        Me.Label4.TabIndex = 521
        Me.Label4.Text = "蝦皮商品選項貨號"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(381, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 23)
        Me.Label5.TabIndex = 523
        Me.Label5.Text = "蝦皮規格名稱"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Txt_SpItemS
        '
        Me.Txt_SpItemS.ForeColor = System.Drawing.Color.Black
        Me.Txt_SpItemS.Location = New System.Drawing.Point(531, 107)
        Me.Txt_SpItemS.Name = "Txt_SpItemS"
        Me.Txt_SpItemS.Size = New System.Drawing.Size(158, 22)
        Me.Txt_SpItemS.TabIndex = 522
        '
        'TxtItem1
        '
        Me.TxtItem1.ForeColor = System.Drawing.Color.Black
        Me.TxtItem1.Location = New System.Drawing.Point(531, 53)
        Me.TxtItem1.Name = "TxtItem1"
        Me.TxtItem1.Size = New System.Drawing.Size(158, 22)
        Me.TxtItem1.TabIndex = 524
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(-5, 141)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(155, 23)
        Me.Label6.TabIndex = 525
        Me.Label6.Text = "匯出excel欄位寬度"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboItemType)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.btnClose)
        Me.GroupBox1.Controls.Add(Me.TxtItem1)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.lblcount)
        Me.GroupBox1.Controls.Add(Me.ComboAPID)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ComboItem)
        Me.GroupBox1.Controls.Add(Me.Txt_SpItemS)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TxtItem)
        Me.GroupBox1.Controls.Add(Me.Txt_SpItemM)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1003, 133)
        Me.GroupBox1.TabIndex = 963
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "請先篩選蝦皮商品後按查詢。之後您可以直接在欄位上輸入EzTooL商品代碼，或匯出再匯入"
        '
        'ComboItemType
        '
        Me.ComboItemType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboItemType.FormattingEnabled = True
        Me.ComboItemType.Location = New System.Drawing.Point(183, 53)
        Me.ComboItemType.Name = "ComboItemType"
        Me.ComboItemType.Size = New System.Drawing.Size(179, 24)
        Me.ComboItemType.TabIndex = 967
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(32, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(145, 24)
        Me.Label7.TabIndex = 968
        Me.Label7.Text = "蝦皮線上商品狀態"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkLabel6
        '
        Me.LinkLabel6.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel6.LinkColor = System.Drawing.Color.Navy
        Me.LinkLabel6.Location = New System.Drawing.Point(8, 167)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(233, 19)
        Me.LinkLabel6.TabIndex = 974
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Text = "清空EZ已失效商品代號"
        Me.LinkLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmItemAddshopee4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(1004, 735)
        Me.Controls.Add(Me.LinkLabel6)
        Me.Controls.Add(Me.ComboWh)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.btnOut)
        Me.Controls.Add(Me.AA03)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtA01)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmItemAddshopee4"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "更新蝦皮商品與EzTooL的連結"
        CType(Me.myRS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents myRS As System.Windows.Forms.BindingSource
    Friend WithEvents TxtItem As System.Windows.Forms.TextBox
    Friend WithEvents ComboAPID As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnOut As System.Windows.Forms.Button
    Friend WithEvents AA03 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtA01 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboItem As System.Windows.Forms.ComboBox
    Friend WithEvents lblcount As System.Windows.Forms.Label
    Friend WithEvents ComboWh As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Txt_SpItemM As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Txt_SpItemS As System.Windows.Forms.TextBox
    Friend WithEvents TxtItem1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents A01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C02 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C03 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C07 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C08 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C09 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C01 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents C01Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C14 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents spState As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ComboItemType As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel6 As System.Windows.Forms.LinkLabel
End Class
