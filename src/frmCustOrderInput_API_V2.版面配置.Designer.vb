Partial Class frmCustOrderInput_API_V2
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmdItemAdd = New System.Windows.Forms.LinkLabel()
        Me.ComboSort = New System.Windows.Forms.ComboBox()
        Me.Linkckad = New System.Windows.Forms.LinkLabel()
        Me.Labelorder = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.gvP = New System.Windows.Forms.DataGridView()
        Me.cmdItemAdd2 = New System.Windows.Forms.LinkLabel()
        Me.LabLoad = New System.Windows.Forms.Label()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.TL3err = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.TL1 = New System.Windows.Forms.Label()
        Me.LabelCUS = New System.Windows.Forms.Label()
        Me.LabC = New System.Windows.Forms.Label()
        Me.TxtC = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.PanLoad = New System.Windows.Forms.Panel()
        Me.lKC705C1 = New System.Windows.Forms.LinkLabel()
        Me.Labelpro = New System.Windows.Forms.Label()
        Me.ComboCUS = New System.Windows.Forms.ComboBox()
        Me.Labelmoney = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.gvOrder = New System.Windows.Forms.DataGridView()
        Me.DL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.編號 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.明細 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.訂購日期 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.訂購人 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.訂購人行動電話 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.訂購人電話 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.收件人 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.收件人行動電話 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.收件人電話 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.郵遞區號 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.收件地址 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.服務員 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.訂金 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.運費 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.折扣 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.訂單備註 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.物流商 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.物流方式 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.顧客付款方式名稱 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.統一編號 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.發票抬頭 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.顧客付款方式 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.物流名稱 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.收件人EMail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.預計出貨日 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.訂單單號 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.來源付款方式 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.來源付款方式已關聯 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.來源貨運方式 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.來源貨運方式已關聯 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.可能重複說明 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.ComboEmp = New System.Windows.Forms.ComboBox()
        Me.CheckAuto = New System.Windows.Forms.CheckBox()
        Me.ComboC63 = New System.Windows.Forms.ComboBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.LabC63 = New System.Windows.Forms.Label()
        Me.ComboAPIDWHID = New System.Windows.Forms.ComboBox()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.TxtC62 = New System.Windows.Forms.TextBox()
        Me.G1D = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.G2D = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.LabC59 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.TxtC59 = New System.Windows.Forms.TextBox()
        Me.txtC42 = New System.Windows.Forms.TextBox()
        Me.G2Image = New System.Windows.Forms.DataGridViewImageColumn()
        Me.LabelC46 = New System.Windows.Forms.Label()
        Me.TxtC60 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ComboDown = New System.Windows.Forms.ComboBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.ComboAPID = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.MaskedTextBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskedTextBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.Day2 = New System.Windows.Forms.MaskedTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Day1 = New System.Windows.Forms.MaskedTextBox()
        Me.ComboC01 = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.btnIn = New System.Windows.Forms.Button()
        Me.btnAgain = New System.Windows.Forms.Button()
        Me.TL2 = New System.Windows.Forms.Label()
        Me.TxtC87 = New System.Windows.Forms.TextBox()
        Me.TxtC77 = New System.Windows.Forms.TextBox()
        Me.TxtC89 = New System.Windows.Forms.TextBox()
        Me.txtC70 = New System.Windows.Forms.TextBox()
        Me.TxtC86 = New System.Windows.Forms.TextBox()
        Me.TxtC56 = New System.Windows.Forms.TextBox()
        Me.txtC73 = New System.Windows.Forms.TextBox()
        Me.txtC72 = New System.Windows.Forms.TextBox()
        Me.TxtC55 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TxtIn = New System.Windows.Forms.TextBox()
        Me.lblLate = New System.Windows.Forms.Label()
        Me.txtPS1 = New System.Windows.Forms.TextBox()
        Me.ComboC45 = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.ComboC52 = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TxtC50 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TxtC51 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxtC49 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TxtC39 = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TxtC38 = New System.Windows.Forms.TextBox()
        Me.TxtC40 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtC41 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtC37 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtC46P = New System.Windows.Forms.TextBox()
        Me.txtC46 = New System.Windows.Forms.TextBox()
        Me.TxtC12 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.Txttax3 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TxtC14 = New System.Windows.Forms.TextBox()
        Me.TxtC02 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtC13 = New System.Windows.Forms.TextBox()
        Me.TxtC24 = New System.Windows.Forms.TextBox()
        Me.TxtA01 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPS = New System.Windows.Forms.TextBox()
        Me.lbl_B39 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TxtC36 = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Labeltax3 = New System.Windows.Forms.Label()
        Me.TxtC35 = New System.Windows.Forms.TextBox()
        Me.Txttax2 = New System.Windows.Forms.TextBox()
        Me.Txttax1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TxtC15 = New System.Windows.Forms.TextBox()
        Me.Labeltax2 = New System.Windows.Forms.Label()
        Me.Labeltax1 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtC10 = New System.Windows.Forms.TextBox()
        Me.TxtC11 = New System.Windows.Forms.TextBox()
        Me.TxtC04Card = New System.Windows.Forms.TextBox()
        Me.TxtC04L1 = New System.Windows.Forms.LinkLabel()
        Me.TxtC03 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtPhoto = New System.Windows.Forms.TextBox()
        Me.TxtC25 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtC04L = New System.Windows.Forms.Label()
        Me.TxtC26 = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TxtC01 = New System.Windows.Forms.TextBox()
        Me.ComboC05 = New System.Windows.Forms.ComboBox()
        Me.ComboA02 = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TxtC04 = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TxtC05 = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Cknote = New System.Windows.Forms.CheckBox()
        Me.DLp = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.編號1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.序號 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.商品代碼 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.商品名稱 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.商品數量 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.商品單價 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.組合商品 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.平台名稱 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.比對結果 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.蝦皮商品代碼 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.蝦皮商品名稱 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.item_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.variation_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.商品金額 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.gvP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanLoad.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.gvOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdItemAdd
        '
        Me.cmdItemAdd.BackColor = System.Drawing.Color.Transparent
        Me.cmdItemAdd.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmdItemAdd.Location = New System.Drawing.Point(826, 162)
        Me.cmdItemAdd.Name = "cmdItemAdd"
        Me.cmdItemAdd.Size = New System.Drawing.Size(168, 48)
        Me.cmdItemAdd.TabIndex = 622
        Me.cmdItemAdd.TabStop = True
        Me.cmdItemAdd.Tag = "A"
        Me.cmdItemAdd.Text = "將無法比對的商品新增至EzTooL當成新商品"
        Me.cmdItemAdd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboSort
        '
        Me.ComboSort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboSort.FormattingEnabled = True
        Me.ComboSort.Location = New System.Drawing.Point(896, 21)
        Me.ComboSort.Name = "ComboSort"
        Me.ComboSort.Size = New System.Drawing.Size(97, 24)
        Me.ComboSort.TabIndex = 619
        '
        'Linkckad
        '
        Me.Linkckad.BackColor = System.Drawing.Color.Transparent
        Me.Linkckad.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Linkckad.Location = New System.Drawing.Point(824, 23)
        Me.Linkckad.Name = "Linkckad"
        Me.Linkckad.Size = New System.Drawing.Size(69, 20)
        Me.Linkckad.TabIndex = 620
        Me.Linkckad.TabStop = True
        Me.Linkckad.Tag = "A"
        Me.Linkckad.Text = "排序A~Z"
        Me.Linkckad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Labelorder
        '
        Me.Labelorder.BackColor = System.Drawing.Color.Transparent
        Me.Labelorder.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelorder.ForeColor = System.Drawing.Color.Black
        Me.Labelorder.Location = New System.Drawing.Point(910, 98)
        Me.Labelorder.Name = "Labelorder"
        Me.Labelorder.Size = New System.Drawing.Size(80, 19)
        Me.Labelorder.TabIndex = 375
        Me.Labelorder.Text = "0"
        Me.Labelorder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(894, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 19)
        Me.Label2.TabIndex = 372
        Me.Label2.Text = " 訂單筆數 "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnAdd
        '
        Me.btnAdd.BackgroundImage = My.Resources.Resources.blue_icon01
        Me.btnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAdd.FlatAppearance.BorderSize = 0
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.ForeColor = System.Drawing.Color.Black
        Me.btnAdd.Location = New System.Drawing.Point(899, 222)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(96, 42)
        Me.btnAdd.TabIndex = 371
        Me.btnAdd.Text = "確定匯入"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'gvP
        '
        Me.gvP.AllowUserToAddRows = False
        Me.gvP.AllowUserToResizeRows = False
        Me.gvP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gvP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DLp, Me.編號1, Me.序號, Me.商品代碼, Me.商品名稱, Me.商品數量, Me.商品單價, Me.組合商品, Me.平台名稱, Me.比對結果, Me.蝦皮商品代碼, Me.蝦皮商品名稱, Me.item_id, Me.variation_id, Me.商品金額})
        Me.gvP.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.gvP.Location = New System.Drawing.Point(2, 270)
        Me.gvP.MultiSelect = False
        Me.gvP.Name = "gvP"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gvP.RowHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.gvP.RowTemplate.Height = 24
        Me.gvP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.gvP.Size = New System.Drawing.Size(992, 276)
        Me.gvP.TabIndex = 1
        '
        'cmdItemAdd2
        '
        Me.cmdItemAdd2.BackColor = System.Drawing.Color.Transparent
        Me.cmdItemAdd2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdItemAdd2.LinkColor = System.Drawing.Color.DarkRed
        Me.cmdItemAdd2.Location = New System.Drawing.Point(972, 202)
        Me.cmdItemAdd2.Name = "cmdItemAdd2"
        Me.cmdItemAdd2.Size = New System.Drawing.Size(26, 21)
        Me.cmdItemAdd2.TabIndex = 952
        Me.cmdItemAdd2.TabStop = True
        Me.cmdItemAdd2.Text = "?"
        Me.cmdItemAdd2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabLoad
        '
        Me.LabLoad.AutoSize = True
        Me.LabLoad.BackColor = System.Drawing.Color.Transparent
        Me.LabLoad.Location = New System.Drawing.Point(114, 24)
        Me.LabLoad.Name = "LabLoad"
        Me.LabLoad.Size = New System.Drawing.Size(82, 16)
        Me.LabLoad.TabIndex = 451
        Me.LabLoad.Text = "99999/99999"
        Me.LabLoad.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(727, 107)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(275, 40)
        Me.CheckBox4.TabIndex = 963
        Me.CheckBox4.Text = "如果下方發生比對不到商品，請打勾，再按左方取得訂單"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'TL3err
        '
        Me.TL3err.AutoSize = True
        Me.TL3err.BackColor = System.Drawing.Color.DarkGray
        Me.TL3err.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TL3err.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TL3err.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TL3err.Location = New System.Drawing.Point(14, 117)
        Me.TL3err.Name = "TL3err"
        Me.TL3err.Size = New System.Drawing.Size(56, 20)
        Me.TL3err.TabIndex = 619
        Me.TL3err.Text = "TL3err"
        Me.TL3err.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TL3err.UseCompatibleTextRendering = True
        Me.TL3err.Visible = False
        '
        'LinkLabel2
        '
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.LinkColor = System.Drawing.Color.DarkRed
        Me.LinkLabel2.Location = New System.Drawing.Point(696, 110)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(25, 19)
        Me.LinkLabel2.TabIndex = 952
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "?"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkLabel4
        '
        Me.LinkLabel4.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LinkLabel4.LinkColor = System.Drawing.Color.Navy
        Me.LinkLabel4.Location = New System.Drawing.Point(48, 25)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(40, 34)
        Me.LinkLabel4.TabIndex = 617
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "全選"
        Me.LinkLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TL1
        '
        Me.TL1.AutoSize = True
        Me.TL1.BackColor = System.Drawing.Color.DarkGray
        Me.TL1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TL1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TL1.Location = New System.Drawing.Point(373, 101)
        Me.TL1.Name = "TL1"
        Me.TL1.Size = New System.Drawing.Size(17, 18)
        Me.TL1.TabIndex = 374
        Me.TL1.Text = "0"
        Me.TL1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TL1.Visible = False
        '
        'LabelCUS
        '
        Me.LabelCUS.BackColor = System.Drawing.Color.Transparent
        Me.LabelCUS.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCUS.ForeColor = System.Drawing.Color.Black
        Me.LabelCUS.Location = New System.Drawing.Point(292, 86)
        Me.LabelCUS.Name = "LabelCUS"
        Me.LabelCUS.Size = New System.Drawing.Size(56, 24)
        Me.LabelCUS.TabIndex = 961
        Me.LabelCUS.Text = "顧客"
        Me.LabelCUS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelCUS.Visible = False
        '
        'LabC
        '
        Me.LabC.BackColor = System.Drawing.Color.Transparent
        Me.LabC.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabC.ForeColor = System.Drawing.Color.MediumBlue
        Me.LabC.Location = New System.Drawing.Point(316, 113)
        Me.LabC.Name = "LabC"
        Me.LabC.Size = New System.Drawing.Size(170, 24)
        Me.LabC.TabIndex = 959
        Me.LabC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtC
        '
        Me.TxtC.Location = New System.Drawing.Point(352, 88)
        Me.TxtC.Name = "TxtC"
        Me.TxtC.Size = New System.Drawing.Size(108, 22)
        Me.TxtC.TabIndex = 960
        Me.TxtC.Visible = False
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.Transparent
        Me.Label46.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(1, 84)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(119, 24)
        Me.Label46.TabIndex = 958
        Me.Label46.Text = "顧客資料處理"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(6, 8)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(300, 50)
        Me.ProgressBar1.TabIndex = 449
        '
        'PanLoad
        '
        Me.PanLoad.Controls.Add(Me.LabLoad)
        Me.PanLoad.Controls.Add(Me.ProgressBar1)
        Me.PanLoad.Location = New System.Drawing.Point(416, 126)
        Me.PanLoad.Name = "PanLoad"
        Me.PanLoad.Size = New System.Drawing.Size(310, 66)
        Me.PanLoad.TabIndex = 953
        Me.PanLoad.Visible = False
        '
        'lKC705C1
        '
        Me.lKC705C1.BackColor = System.Drawing.Color.Transparent
        Me.lKC705C1.LinkColor = System.Drawing.Color.Navy
        Me.lKC705C1.Location = New System.Drawing.Point(6, 25)
        Me.lKC705C1.Name = "lKC705C1"
        Me.lKC705C1.Size = New System.Drawing.Size(40, 34)
        Me.lKC705C1.TabIndex = 616
        Me.lKC705C1.TabStop = True
        Me.lKC705C1.Text = "選擇" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "編輯" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lKC705C1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Labelpro
        '
        Me.Labelpro.BackColor = System.Drawing.Color.Transparent
        Me.Labelpro.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelpro.ForeColor = System.Drawing.Color.Black
        Me.Labelpro.Location = New System.Drawing.Point(823, 98)
        Me.Labelpro.Name = "Labelpro"
        Me.Labelpro.Size = New System.Drawing.Size(80, 19)
        Me.Labelpro.TabIndex = 376
        Me.Labelpro.Text = "0"
        Me.Labelpro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboCUS
        '
        Me.ComboCUS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCUS.FormattingEnabled = True
        Me.ComboCUS.Location = New System.Drawing.Point(126, 86)
        Me.ComboCUS.Name = "ComboCUS"
        Me.ComboCUS.Size = New System.Drawing.Size(168, 24)
        Me.ComboCUS.TabIndex = 957
        '
        'Labelmoney
        '
        Me.Labelmoney.BackColor = System.Drawing.Color.Transparent
        Me.Labelmoney.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelmoney.ForeColor = System.Drawing.Color.Black
        Me.Labelmoney.Location = New System.Drawing.Point(908, 148)
        Me.Labelmoney.Name = "Labelmoney"
        Me.Labelmoney.Size = New System.Drawing.Size(80, 19)
        Me.Labelmoney.TabIndex = 377
        Me.Labelmoney.Text = "0"
        Me.Labelmoney.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.PanLoad)
        Me.GroupBox2.Controls.Add(Me.LinkLabel5)
        Me.GroupBox2.Controls.Add(Me.cmdItemAdd2)
        Me.GroupBox2.Controls.Add(Me.cmdItemAdd)
        Me.GroupBox2.Controls.Add(Me.ComboSort)
        Me.GroupBox2.Controls.Add(Me.Linkckad)
        Me.GroupBox2.Controls.Add(Me.LinkLabel1)
        Me.GroupBox2.Controls.Add(Me.LinkLabel4)
        Me.GroupBox2.Controls.Add(Me.lKC705C1)
        Me.GroupBox2.Controls.Add(Me.TL1)
        Me.GroupBox2.Controls.Add(Me.Labelmoney)
        Me.GroupBox2.Controls.Add(Me.Labelpro)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Labelorder)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btnAdd)
        Me.GroupBox2.Controls.Add(Me.gvP)
        Me.GroupBox2.Controls.Add(Me.gvOrder)
        Me.GroupBox2.Controls.Add(Me.LinkLabel3)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 165)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1000, 552)
        Me.GroupBox2.TabIndex = 957
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "【第三步：匯入預覽】勾選資料，按右下[確定匯入]"
        '
        'LinkLabel5
        '
        Me.LinkLabel5.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel5.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LinkLabel5.Location = New System.Drawing.Point(823, 247)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(69, 20)
        Me.LinkLabel5.TabIndex = 954
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Tag = "A"
        Me.LinkLabel5.Text = "TEST"
        Me.LinkLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LinkLabel5.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Navy
        Me.LinkLabel1.Location = New System.Drawing.Point(94, 25)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(40, 34)
        Me.LinkLabel1.TabIndex = 618
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "取消"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(892, 122)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 19)
        Me.Label5.TabIndex = 374
        Me.Label5.Text = " 總訂單金額 "
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(826, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 19)
        Me.Label4.TabIndex = 373
        Me.Label4.Text = " 總商品數 "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'gvOrder
        '
        Me.gvOrder.AllowUserToAddRows = False
        Me.gvOrder.ColumnHeadersHeight = 42
        Me.gvOrder.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DL, Me.編號, Me.明細, Me.訂購日期, Me.訂購人, Me.訂購人行動電話, Me.訂購人電話, Me.收件人, Me.收件人行動電話, Me.收件人電話, Me.郵遞區號, Me.收件地址, Me.服務員, Me.訂金, Me.運費, Me.折扣, Me.訂單備註, Me.物流商, Me.物流方式, Me.顧客付款方式名稱, Me.統一編號, Me.發票抬頭, Me.顧客付款方式, Me.物流名稱, Me.收件人EMail, Me.預計出貨日, Me.訂單單號, Me.來源付款方式, Me.來源付款方式已關聯, Me.來源貨運方式, Me.來源貨運方式已關聯, Me.可能重複說明})
        Me.gvOrder.Location = New System.Drawing.Point(2, 21)
        Me.gvOrder.MultiSelect = False
        Me.gvOrder.Name = "gvOrder"
        Me.gvOrder.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gvOrder.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.gvOrder.RowTemplate.Height = 24
        Me.gvOrder.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.gvOrder.Size = New System.Drawing.Size(818, 246)
        Me.gvOrder.TabIndex = 0
        '
        'DL
        '
        Me.DL.DataPropertyName = "DL"
        Me.DL.HeaderText = "DL"
        Me.DL.Name = "DL"
        Me.DL.ReadOnly = True
        Me.DL.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DL.Width = 30
        '
        '編號
        '
        Me.編號.DataPropertyName = "編號"
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.White
        Me.編號.DefaultCellStyle = DataGridViewCellStyle7
        Me.編號.HeaderText = "編號"
        Me.編號.Name = "編號"
        Me.編號.ReadOnly = True
        '
        '明細
        '
        Me.明細.DataPropertyName = "明細"
        Me.明細.HeaderText = "明細"
        Me.明細.Name = "明細"
        Me.明細.ReadOnly = True
        '
        '訂購日期
        '
        Me.訂購日期.DataPropertyName = "訂購日期"
        Me.訂購日期.HeaderText = "訂購日期"
        Me.訂購日期.Name = "訂購日期"
        Me.訂購日期.ReadOnly = True
        '
        '訂購人
        '
        Me.訂購人.DataPropertyName = "訂購人"
        Me.訂購人.HeaderText = "訂購人"
        Me.訂購人.Name = "訂購人"
        Me.訂購人.ReadOnly = True
        Me.訂購人.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.訂購人.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        '訂購人行動電話
        '
        Me.訂購人行動電話.DataPropertyName = "訂購人行動電話"
        Me.訂購人行動電話.HeaderText = "訂購人行動電話"
        Me.訂購人行動電話.Name = "訂購人行動電話"
        Me.訂購人行動電話.ReadOnly = True
        '
        '訂購人電話
        '
        Me.訂購人電話.DataPropertyName = "訂購人電話"
        Me.訂購人電話.HeaderText = "訂購人電話"
        Me.訂購人電話.Name = "訂購人電話"
        Me.訂購人電話.ReadOnly = True
        '
        '收件人
        '
        Me.收件人.DataPropertyName = "收件人"
        Me.收件人.HeaderText = "收件人"
        Me.收件人.Name = "收件人"
        Me.收件人.ReadOnly = True
        '
        '收件人行動電話
        '
        Me.收件人行動電話.DataPropertyName = "收件人行動電話"
        Me.收件人行動電話.HeaderText = "收件人行動電話"
        Me.收件人行動電話.Name = "收件人行動電話"
        Me.收件人行動電話.ReadOnly = True
        '
        '收件人電話
        '
        Me.收件人電話.DataPropertyName = "收件人電話"
        Me.收件人電話.HeaderText = "收件人電話"
        Me.收件人電話.Name = "收件人電話"
        Me.收件人電話.ReadOnly = True
        '
        '郵遞區號
        '
        Me.郵遞區號.DataPropertyName = "郵遞區號"
        Me.郵遞區號.HeaderText = "郵遞區號"
        Me.郵遞區號.Name = "郵遞區號"
        Me.郵遞區號.ReadOnly = True
        '
        '收件地址
        '
        Me.收件地址.DataPropertyName = "收件地址"
        Me.收件地址.HeaderText = "收件地址"
        Me.收件地址.Name = "收件地址"
        Me.收件地址.ReadOnly = True
        '
        '服務員
        '
        Me.服務員.DataPropertyName = "服務員"
        Me.服務員.HeaderText = "服務員"
        Me.服務員.Name = "服務員"
        Me.服務員.ReadOnly = True
        '
        '訂金
        '
        Me.訂金.DataPropertyName = "訂金"
        Me.訂金.HeaderText = "訂金"
        Me.訂金.Name = "訂金"
        Me.訂金.ReadOnly = True
        '
        '運費
        '
        Me.運費.DataPropertyName = "運費"
        Me.運費.HeaderText = "運費"
        Me.運費.Name = "運費"
        Me.運費.ReadOnly = True
        Me.運費.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.運費.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        '折扣
        '
        Me.折扣.DataPropertyName = "折扣"
        Me.折扣.HeaderText = "折扣"
        Me.折扣.Name = "折扣"
        Me.折扣.ReadOnly = True
        '
        '訂單備註
        '
        Me.訂單備註.DataPropertyName = "訂單備註"
        Me.訂單備註.HeaderText = "訂單備註"
        Me.訂單備註.Name = "訂單備註"
        Me.訂單備註.ReadOnly = True
        '
        '物流商
        '
        Me.物流商.DataPropertyName = "物流商"
        Me.物流商.HeaderText = "物流商"
        Me.物流商.Name = "物流商"
        Me.物流商.ReadOnly = True
        '
        '物流方式
        '
        Me.物流方式.DataPropertyName = "物流方式"
        Me.物流方式.HeaderText = "物流方式"
        Me.物流方式.Name = "物流方式"
        Me.物流方式.ReadOnly = True
        '
        '顧客付款方式名稱
        '
        Me.顧客付款方式名稱.DataPropertyName = "顧客付款方式名稱"
        Me.顧客付款方式名稱.HeaderText = "EzTooL收款"
        Me.顧客付款方式名稱.Name = "顧客付款方式名稱"
        Me.顧客付款方式名稱.ReadOnly = True
        Me.顧客付款方式名稱.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.顧客付款方式名稱.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        '統一編號
        '
        Me.統一編號.DataPropertyName = "統一編號"
        Me.統一編號.HeaderText = "統一編號"
        Me.統一編號.Name = "統一編號"
        Me.統一編號.ReadOnly = True
        '
        '發票抬頭
        '
        Me.發票抬頭.DataPropertyName = "發票抬頭"
        Me.發票抬頭.HeaderText = "發票抬頭"
        Me.發票抬頭.Name = "發票抬頭"
        Me.發票抬頭.ReadOnly = True
        '
        '顧客付款方式
        '
        Me.顧客付款方式.DataPropertyName = "顧客付款方式"
        Me.顧客付款方式.HeaderText = "顧客收款方式"
        Me.顧客付款方式.Name = "顧客付款方式"
        Me.顧客付款方式.ReadOnly = True
        '
        '物流名稱
        '
        Me.物流名稱.DataPropertyName = "物流名稱"
        Me.物流名稱.HeaderText = "EzTooL物流"
        Me.物流名稱.Name = "物流名稱"
        Me.物流名稱.ReadOnly = True
        Me.物流名稱.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.物流名稱.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        '收件人EMail
        '
        Me.收件人EMail.DataPropertyName = "收件人EMail"
        Me.收件人EMail.HeaderText = "收件人EMail"
        Me.收件人EMail.Name = "收件人EMail"
        Me.收件人EMail.ReadOnly = True
        '
        '預計出貨日
        '
        Me.預計出貨日.DataPropertyName = "預計出貨日"
        Me.預計出貨日.HeaderText = "預計出貨日"
        Me.預計出貨日.Name = "預計出貨日"
        Me.預計出貨日.ReadOnly = True
        '
        '訂單單號
        '
        Me.訂單單號.DataPropertyName = "訂單單號"
        Me.訂單單號.HeaderText = "蝦皮訂單單號"
        Me.訂單單號.Name = "訂單單號"
        Me.訂單單號.ReadOnly = True
        '
        '來源付款方式
        '
        Me.來源付款方式.DataPropertyName = "來源付款方式"
        Me.來源付款方式.HeaderText = "蝦皮收款"
        Me.來源付款方式.Name = "來源付款方式"
        Me.來源付款方式.ReadOnly = True
        '
        '來源付款方式已關聯
        '
        Me.來源付款方式已關聯.DataPropertyName = "來源付款方式已關聯"
        Me.來源付款方式已關聯.HeaderText = "蝦皮比對EzTooL收款"
        Me.來源付款方式已關聯.Name = "來源付款方式已關聯"
        Me.來源付款方式已關聯.ReadOnly = True
        '
        '來源貨運方式
        '
        Me.來源貨運方式.DataPropertyName = "來源貨運方式"
        Me.來源貨運方式.HeaderText = "蝦皮貨運"
        Me.來源貨運方式.Name = "來源貨運方式"
        Me.來源貨運方式.ReadOnly = True
        '
        '來源貨運方式已關聯
        '
        Me.來源貨運方式已關聯.DataPropertyName = "來源貨運方式已關聯"
        Me.來源貨運方式已關聯.HeaderText = "蝦皮比對EzTooL物流"
        Me.來源貨運方式已關聯.Name = "來源貨運方式已關聯"
        Me.來源貨運方式已關聯.ReadOnly = True
        '
        '可能重複說明
        '
        Me.可能重複說明.DataPropertyName = "可能重複說明"
        Me.可能重複說明.HeaderText = "可能重複說明"
        Me.可能重複說明.Name = "可能重複說明"
        Me.可能重複說明.ReadOnly = True
        Me.可能重複說明.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.可能重複說明.Visible = False
        '
        'LinkLabel3
        '
        Me.LinkLabel3.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel3.LinkColor = System.Drawing.Color.DarkRed
        Me.LinkLabel3.Location = New System.Drawing.Point(909, 245)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(85, 19)
        Me.LinkLabel3.TabIndex = 400
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "X匯入方式"
        Me.LinkLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LinkLabel3.Visible = False
        '
        'CheckBox5
        '
        Me.CheckBox5.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox5.ForeColor = System.Drawing.Color.Black
        Me.CheckBox5.Location = New System.Drawing.Point(727, 717)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(237, 20)
        Me.CheckBox5.TabIndex = 955
        Me.CheckBox5.Text = "僅顯示有物流單號(暫時不用)"
        Me.CheckBox5.UseVisualStyleBackColor = False
        Me.CheckBox5.Visible = False
        '
        'btnClose
        '
        Me.btnClose.BackgroundImage = My.Resources.Resources.gray_icon
        Me.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Black
        Me.btnClose.Location = New System.Drawing.Point(918, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(89, 43)
        Me.btnClose.TabIndex = 955
        Me.btnClose.Text = "關閉"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.Transparent
        Me.Label45.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(3, 59)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(83, 19)
        Me.Label45.TabIndex = 956
        Me.Label45.Text = "蝦皮折扣"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(14, 56)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(74, 24)
        Me.Label39.TabIndex = 971
        Me.Label39.Text = "打單人員"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboEmp
        '
        Me.ComboEmp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboEmp.FormattingEnabled = True
        Me.ComboEmp.Location = New System.Drawing.Point(94, 56)
        Me.ComboEmp.Name = "ComboEmp"
        Me.ComboEmp.Size = New System.Drawing.Size(104, 24)
        Me.ComboEmp.TabIndex = 970
        '
        'CheckAuto
        '
        Me.CheckAuto.Appearance = System.Windows.Forms.Appearance.Button
        Me.CheckAuto.AutoSize = True
        Me.CheckAuto.BackColor = System.Drawing.Color.Transparent
        Me.CheckAuto.Location = New System.Drawing.Point(1093, 690)
        Me.CheckAuto.Name = "CheckAuto"
        Me.CheckAuto.Size = New System.Drawing.Size(114, 26)
        Me.CheckAuto.TabIndex = 965
        Me.CheckAuto.Text = "啟動自動執行"
        Me.CheckAuto.UseVisualStyleBackColor = False
        Me.CheckAuto.Visible = False
        '
        'ComboC63
        '
        Me.ComboC63.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC63.FormattingEnabled = True
        Me.ComboC63.Location = New System.Drawing.Point(58, 27)
        Me.ComboC63.Name = "ComboC63"
        Me.ComboC63.Size = New System.Drawing.Size(141, 24)
        Me.ComboC63.TabIndex = 959
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.ForeColor = System.Drawing.Color.White
        Me.Label38.Location = New System.Drawing.Point(634, 279)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(90, 22)
        Me.Label38.TabIndex = 964
        Me.Label38.Text = "物流單號"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label38.Visible = False
        '
        'LabC63
        '
        Me.LabC63.BackColor = System.Drawing.Color.Transparent
        Me.LabC63.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabC63.ForeColor = System.Drawing.Color.Black
        Me.LabC63.Location = New System.Drawing.Point(9, 27)
        Me.LabC63.Name = "LabC63"
        Me.LabC63.Size = New System.Drawing.Size(45, 24)
        Me.LabC63.TabIndex = 960
        Me.LabC63.Text = "據點"
        Me.LabC63.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboAPIDWHID
        '
        Me.ComboAPIDWHID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAPIDWHID.FormattingEnabled = True
        Me.ComboAPIDWHID.Location = New System.Drawing.Point(1052, 339)
        Me.ComboAPIDWHID.Name = "ComboAPIDWHID"
        Me.ComboAPIDWHID.Size = New System.Drawing.Size(166, 24)
        Me.ComboAPIDWHID.TabIndex = 974
        Me.ComboAPIDWHID.Visible = False
        '
        'LinkLabel6
        '
        Me.LinkLabel6.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel6.LinkColor = System.Drawing.Color.Navy
        Me.LinkLabel6.Location = New System.Drawing.Point(934, 84)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(73, 19)
        Me.LinkLabel6.TabIndex = 973
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Text = "API設定"
        Me.LinkLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC62
        '
        Me.TxtC62.Location = New System.Drawing.Point(421, 279)
        Me.TxtC62.Name = "TxtC62"
        Me.TxtC62.Size = New System.Drawing.Size(54, 22)
        Me.TxtC62.TabIndex = 966
        Me.TxtC62.Visible = False
        '
        'G1D
        '
        Me.G1D.DataPropertyName = "G1D"
        Me.G1D.HeaderText = "G1D"
        Me.G1D.Name = "G1D"
        Me.G1D.ReadOnly = True
        Me.G1D.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.G1D.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.ForeColor = System.Drawing.Color.White
        Me.Label37.Location = New System.Drawing.Point(259, 279)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(93, 22)
        Me.Label37.TabIndex = 962
        Me.Label37.Text = "物流商"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label37.Visible = False
        '
        'G2D
        '
        Me.G2D.DataPropertyName = "G2D"
        Me.G2D.HeaderText = "G2D"
        Me.G2D.Name = "G2D"
        Me.G2D.ReadOnly = True
        '
        'LabC59
        '
        Me.LabC59.BackColor = System.Drawing.Color.Transparent
        Me.LabC59.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabC59.ForeColor = System.Drawing.Color.Navy
        Me.LabC59.Location = New System.Drawing.Point(484, 282)
        Me.LabC59.Name = "LabC59"
        Me.LabC59.Size = New System.Drawing.Size(157, 16)
        Me.LabC59.TabIndex = 967
        Me.LabC59.Text = "xxxx,貨到收款"
        Me.LabC59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabC59.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 10000
        '
        'TxtC59
        '
        Me.TxtC59.Location = New System.Drawing.Point(357, 279)
        Me.TxtC59.Name = "TxtC59"
        Me.TxtC59.Size = New System.Drawing.Size(62, 22)
        Me.TxtC59.TabIndex = 961
        Me.TxtC59.Visible = False
        '
        'txtC42
        '
        Me.txtC42.Location = New System.Drawing.Point(1453, 164)
        Me.txtC42.Name = "txtC42"
        Me.txtC42.Size = New System.Drawing.Size(447, 22)
        Me.txtC42.TabIndex = 969
        '
        'G2Image
        '
        Me.G2Image.DataPropertyName = "G2Image"
        Me.G2Image.HeaderText = "G2Image"
        Me.G2Image.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
        Me.G2Image.Name = "G2Image"
        Me.G2Image.ReadOnly = True
        '
        'LabelC46
        '
        Me.LabelC46.BackColor = System.Drawing.Color.Transparent
        Me.LabelC46.ForeColor = System.Drawing.Color.White
        Me.LabelC46.Location = New System.Drawing.Point(525, 361)
        Me.LabelC46.Name = "LabelC46"
        Me.LabelC46.Size = New System.Drawing.Size(115, 22)
        Me.LabelC46.TabIndex = 968
        Me.LabelC46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelC46.Visible = False
        '
        'TxtC60
        '
        Me.TxtC60.Location = New System.Drawing.Point(727, 279)
        Me.TxtC60.Name = "TxtC60"
        Me.TxtC60.Size = New System.Drawing.Size(133, 22)
        Me.TxtC60.TabIndex = 963
        Me.TxtC60.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.TL3err)
        Me.GroupBox1.Controls.Add(Me.LabC)
        Me.GroupBox1.Controls.Add(Me.ComboCUS)
        Me.GroupBox1.Controls.Add(Me.Label45)
        Me.GroupBox1.Controls.Add(Me.ComboDown)
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.ComboAPID)
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.MaskedTextBox2)
        Me.GroupBox1.Controls.Add(Me.MaskedTextBox1)
        Me.GroupBox1.Controls.Add(Me.Day2)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Day1)
        Me.GroupBox1.Controls.Add(Me.ComboC01)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.btnIn)
        Me.GroupBox1.Controls.Add(Me.btnAgain)
        Me.GroupBox1.Controls.Add(Me.LabelCUS)
        Me.GroupBox1.Controls.Add(Me.TxtC)
        Me.GroupBox1.Controls.Add(Me.Label46)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(686, 143)
        Me.GroupBox1.TabIndex = 956
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "【第一步：取得訂單】請輸入訂單日期後，按 [取得訂單]"
        '
        'ComboDown
        '
        Me.ComboDown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboDown.FormattingEnabled = True
        Me.ComboDown.Location = New System.Drawing.Point(91, 57)
        Me.ComboDown.Name = "ComboDown"
        Me.ComboDown.Size = New System.Drawing.Size(266, 24)
        Me.ComboDown.TabIndex = 955
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(364, 60)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(133, 19)
        Me.Label44.TabIndex = 954
        Me.Label44.Text = "產生訂單的日期"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboAPID
        '
        Me.ComboAPID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAPID.FormattingEnabled = True
        Me.ComboAPID.Location = New System.Drawing.Point(91, 30)
        Me.ComboAPID.Name = "ComboAPID"
        Me.ComboAPID.Size = New System.Drawing.Size(166, 24)
        Me.ComboAPID.TabIndex = 936
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(4, 28)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(81, 24)
        Me.Label43.TabIndex = 937
        Me.Label43.Text = "蝦皮商店"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MaskedTextBox2
        '
        Me.MaskedTextBox2.Culture = New System.Globalization.CultureInfo("zh-HK")
        Me.MaskedTextBox2.Location = New System.Drawing.Point(622, 30)
        Me.MaskedTextBox2.Mask = "00:00"
        Me.MaskedTextBox2.Name = "MaskedTextBox2"
        Me.MaskedTextBox2.Size = New System.Drawing.Size(42, 22)
        Me.MaskedTextBox2.TabIndex = 407
        Me.MaskedTextBox2.ValidatingType = GetType(Date)
        '
        'MaskedTextBox1
        '
        Me.MaskedTextBox1.Culture = New System.Globalization.CultureInfo("zh-HK")
        Me.MaskedTextBox1.Location = New System.Drawing.Point(448, 30)
        Me.MaskedTextBox1.Mask = "00:00"
        Me.MaskedTextBox1.Name = "MaskedTextBox1"
        Me.MaskedTextBox1.Size = New System.Drawing.Size(42, 22)
        Me.MaskedTextBox1.TabIndex = 406
        Me.MaskedTextBox1.ValidatingType = GetType(Date)
        '
        'Day2
        '
        Me.Day2.Culture = New System.Globalization.CultureInfo("zh-HK")
        Me.Day2.Location = New System.Drawing.Point(531, 30)
        Me.Day2.Mask = "0000/00/00"
        Me.Day2.Name = "Day2"
        Me.Day2.Size = New System.Drawing.Size(88, 22)
        Me.Day2.TabIndex = 404
        Me.Day2.ValidatingType = GetType(Date)
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(259, 30)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(97, 22)
        Me.Label9.TabIndex = 403
        Me.Label9.Text = "蝦皮訂單日"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Day1
        '
        Me.Day1.Culture = New System.Globalization.CultureInfo("zh-HK")
        Me.Day1.Location = New System.Drawing.Point(358, 30)
        Me.Day1.Mask = "0000/00/00"
        Me.Day1.Name = "Day1"
        Me.Day1.Size = New System.Drawing.Size(88, 22)
        Me.Day1.TabIndex = 402
        Me.Day1.ValidatingType = GetType(Date)
        '
        'ComboC01
        '
        Me.ComboC01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC01.FormattingEnabled = True
        Me.ComboC01.Location = New System.Drawing.Point(503, 57)
        Me.ComboC01.Name = "ComboC01"
        Me.ComboC01.Size = New System.Drawing.Size(177, 24)
        Me.ComboC01.TabIndex = 399
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label42.Location = New System.Drawing.Point(496, 32)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(28, 18)
        Me.Label42.TabIndex = 405
        Me.Label42.Text = "~"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnIn
        '
        Me.btnIn.BackgroundImage = My.Resources.Resources.black_icon
        Me.btnIn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnIn.FlatAppearance.BorderSize = 0
        Me.btnIn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIn.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIn.ForeColor = System.Drawing.Color.Black
        Me.btnIn.Location = New System.Drawing.Point(512, 86)
        Me.btnIn.Name = "btnIn"
        Me.btnIn.Size = New System.Drawing.Size(168, 43)
        Me.btnIn.TabIndex = 352
        Me.btnIn.Text = "取得訂單"
        Me.btnIn.UseVisualStyleBackColor = True
        '
        'btnAgain
        '
        Me.btnAgain.BackgroundImage = My.Resources.Resources.black_icon
        Me.btnAgain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAgain.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAgain.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAgain.ForeColor = System.Drawing.Color.White
        Me.btnAgain.Location = New System.Drawing.Point(512, 86)
        Me.btnAgain.Name = "btnAgain"
        Me.btnAgain.Size = New System.Drawing.Size(168, 43)
        Me.btnAgain.TabIndex = 370
        Me.btnAgain.Text = "重新匯入"
        Me.btnAgain.UseVisualStyleBackColor = True
        '
        'TL2
        '
        Me.TL2.AutoSize = True
        Me.TL2.BackColor = System.Drawing.Color.DarkGray
        Me.TL2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TL2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TL2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TL2.Location = New System.Drawing.Point(208, 129)
        Me.TL2.Name = "TL2"
        Me.TL2.Size = New System.Drawing.Size(19, 20)
        Me.TL2.TabIndex = 380
        Me.TL2.Text = "0"
        Me.TL2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TL2.UseCompatibleTextRendering = True
        Me.TL2.Visible = False
        '
        'TxtC87
        '
        Me.TxtC87.Location = New System.Drawing.Point(22, 368)
        Me.TxtC87.Name = "TxtC87"
        Me.TxtC87.Size = New System.Drawing.Size(140, 22)
        Me.TxtC87.TabIndex = 954
        '
        'TxtC77
        '
        Me.TxtC77.Location = New System.Drawing.Point(143, 282)
        Me.TxtC77.Name = "TxtC77"
        Me.TxtC77.Size = New System.Drawing.Size(62, 22)
        Me.TxtC77.TabIndex = 417
        Me.TxtC77.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtC77.Visible = False
        '
        'TxtC89
        '
        Me.TxtC89.Location = New System.Drawing.Point(22, 338)
        Me.TxtC89.Name = "TxtC89"
        Me.TxtC89.Size = New System.Drawing.Size(140, 22)
        Me.TxtC89.TabIndex = 953
        '
        'txtC70
        '
        Me.txtC70.Location = New System.Drawing.Point(57, 529)
        Me.txtC70.Name = "txtC70"
        Me.txtC70.Size = New System.Drawing.Size(116, 22)
        Me.txtC70.TabIndex = 922
        Me.txtC70.Visible = False
        '
        'TxtC86
        '
        Me.TxtC86.Location = New System.Drawing.Point(22, 310)
        Me.TxtC86.Name = "TxtC86"
        Me.TxtC86.Size = New System.Drawing.Size(140, 22)
        Me.TxtC86.TabIndex = 951
        '
        'TxtC56
        '
        Me.TxtC56.Location = New System.Drawing.Point(241, 249)
        Me.TxtC56.Name = "TxtC56"
        Me.TxtC56.Size = New System.Drawing.Size(445, 22)
        Me.TxtC56.TabIndex = 377
        '
        'txtC73
        '
        Me.txtC73.BackColor = System.Drawing.SystemColors.Window
        Me.txtC73.Location = New System.Drawing.Point(408, 558)
        Me.txtC73.Multiline = True
        Me.txtC73.Name = "txtC73"
        Me.txtC73.ReadOnly = True
        Me.txtC73.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtC73.Size = New System.Drawing.Size(278, 42)
        Me.txtC73.TabIndex = 921
        '
        'txtC72
        '
        Me.txtC72.BackColor = System.Drawing.SystemColors.Window
        Me.txtC72.Location = New System.Drawing.Point(75, 558)
        Me.txtC72.Multiline = True
        Me.txtC72.Name = "txtC72"
        Me.txtC72.ReadOnly = True
        Me.txtC72.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtC72.Size = New System.Drawing.Size(326, 41)
        Me.txtC72.TabIndex = 920
        '
        'TxtC55
        '
        Me.TxtC55.Location = New System.Drawing.Point(-128, 247)
        Me.TxtC55.Name = "TxtC55"
        Me.TxtC55.Size = New System.Drawing.Size(140, 22)
        Me.TxtC55.TabIndex = 376
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.Transparent
        Me.Label30.ForeColor = System.Drawing.Color.White
        Me.Label30.Location = New System.Drawing.Point(-176, 204)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(93, 40)
        Me.Label30.TabIndex = 375
        Me.Label30.Text = "商品條碼"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtIn
        '
        Me.TxtIn.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtIn.Location = New System.Drawing.Point(-79, 209)
        Me.TxtIn.Name = "TxtIn"
        Me.TxtIn.Size = New System.Drawing.Size(284, 35)
        Me.TxtIn.TabIndex = 374
        '
        'lblLate
        '
        Me.lblLate.AutoSize = True
        Me.lblLate.BackColor = System.Drawing.Color.Transparent
        Me.lblLate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLate.ForeColor = System.Drawing.Color.DarkRed
        Me.lblLate.Location = New System.Drawing.Point(206, 34)
        Me.lblLate.Name = "lblLate"
        Me.lblLate.Size = New System.Drawing.Size(0, 16)
        Me.lblLate.TabIndex = 373
        Me.lblLate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLate.Visible = False
        '
        'txtPS1
        '
        Me.txtPS1.BackColor = System.Drawing.SystemColors.Window
        Me.txtPS1.Location = New System.Drawing.Point(593, 153)
        Me.txtPS1.Multiline = True
        Me.txtPS1.Name = "txtPS1"
        Me.txtPS1.ReadOnly = True
        Me.txtPS1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPS1.Size = New System.Drawing.Size(130, 55)
        Me.txtPS1.TabIndex = 334
        '
        'ComboC45
        '
        Me.ComboC45.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC45.FormattingEnabled = True
        Me.ComboC45.Location = New System.Drawing.Point(523, 128)
        Me.ComboC45.Name = "ComboC45"
        Me.ComboC45.Size = New System.Drawing.Size(140, 24)
        Me.ComboC45.TabIndex = 372
        Me.ComboC45.TabStop = False
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Location = New System.Drawing.Point(425, 127)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(93, 24)
        Me.Label28.TabIndex = 371
        Me.Label28.Text = "訂單狀態"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboC52
        '
        Me.ComboC52.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC52.FormattingEnabled = True
        Me.ComboC52.Location = New System.Drawing.Point(260, 129)
        Me.ComboC52.Name = "ComboC52"
        Me.ComboC52.Size = New System.Drawing.Size(140, 24)
        Me.ComboC52.TabIndex = 370
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Location = New System.Drawing.Point(160, 127)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(93, 24)
        Me.Label27.TabIndex = 369
        Me.Label27.Text = "出貨優先"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC50
        '
        Me.TxtC50.Location = New System.Drawing.Point(260, 58)
        Me.TxtC50.Name = "TxtC50"
        Me.TxtC50.Size = New System.Drawing.Size(140, 22)
        Me.TxtC50.TabIndex = 323
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.ForeColor = System.Drawing.Color.White
        Me.Label24.Location = New System.Drawing.Point(112, 58)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(143, 24)
        Me.Label24.TabIndex = 368
        Me.Label24.Text = "訂購人行動電話"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC51
        '
        Me.TxtC51.Location = New System.Drawing.Point(523, 58)
        Me.TxtC51.Name = "TxtC51"
        Me.TxtC51.Size = New System.Drawing.Size(140, 22)
        Me.TxtC51.TabIndex = 324
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.ForeColor = System.Drawing.Color.White
        Me.Label25.Location = New System.Drawing.Point(412, 58)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(110, 24)
        Me.Label25.TabIndex = 367
        Me.Label25.Text = "訂購人電話"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC49
        '
        Me.TxtC49.Location = New System.Drawing.Point(-79, 58)
        Me.TxtC49.Name = "TxtC49"
        Me.TxtC49.Size = New System.Drawing.Size(140, 22)
        Me.TxtC49.TabIndex = 322
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.Transparent
        Me.Label26.ForeColor = System.Drawing.Color.White
        Me.Label26.Location = New System.Drawing.Point(-177, 58)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(93, 24)
        Me.Label26.TabIndex = 366
        Me.Label26.Text = "訂購人"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC39
        '
        Me.TxtC39.Location = New System.Drawing.Point(-3, 105)
        Me.TxtC39.Name = "TxtC39"
        Me.TxtC39.Size = New System.Drawing.Size(667, 22)
        Me.TxtC39.TabIndex = 329
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Location = New System.Drawing.Point(-177, 105)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(93, 22)
        Me.Label23.TabIndex = 365
        Me.Label23.Text = "收件地址"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC38
        '
        Me.TxtC38.Location = New System.Drawing.Point(-79, 105)
        Me.TxtC38.Name = "TxtC38"
        Me.TxtC38.Size = New System.Drawing.Size(68, 22)
        Me.TxtC38.TabIndex = 328
        '
        'TxtC40
        '
        Me.TxtC40.Location = New System.Drawing.Point(260, 82)
        Me.TxtC40.Name = "TxtC40"
        Me.TxtC40.Size = New System.Drawing.Size(140, 22)
        Me.TxtC40.TabIndex = 326
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Location = New System.Drawing.Point(115, 82)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(140, 24)
        Me.Label22.TabIndex = 364
        Me.Label22.Text = "收件人行動電話"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC41
        '
        Me.TxtC41.Location = New System.Drawing.Point(523, 82)
        Me.TxtC41.Name = "TxtC41"
        Me.TxtC41.Size = New System.Drawing.Size(140, 22)
        Me.TxtC41.TabIndex = 327
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(412, 82)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 24)
        Me.Label21.TabIndex = 363
        Me.Label21.Text = "收件人電話"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC37
        '
        Me.TxtC37.Location = New System.Drawing.Point(-79, 82)
        Me.TxtC37.Name = "TxtC37"
        Me.TxtC37.Size = New System.Drawing.Size(140, 22)
        Me.TxtC37.TabIndex = 325
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(-177, 82)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(93, 24)
        Me.Label17.TabIndex = 362
        Me.Label17.Text = "收件人"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.ForeColor = System.Drawing.Color.White
        Me.Label13.Location = New System.Drawing.Point(257, 293)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(93, 22)
        Me.Label13.TabIndex = 346
        Me.Label13.Text = "回數券抵扣"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label13.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(-178, 153)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 22)
        Me.Label6.TabIndex = 355
        Me.Label6.Text = "訂單備註"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(-178, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(93, 22)
        Me.Label7.TabIndex = 353
        Me.Label7.Text = "訂單單號"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.ForeColor = System.Drawing.Color.White
        Me.Label12.Location = New System.Drawing.Point(257, 443)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(93, 22)
        Me.Label12.TabIndex = 344
        Me.Label12.Text = "支付刷卡"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label12.Visible = False
        '
        'LinkLabel7
        '
        Me.LinkLabel7.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel7.LinkColor = System.Drawing.Color.DarkRed
        Me.LinkLabel7.Location = New System.Drawing.Point(949, 63)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(56, 19)
        Me.LinkLabel7.TabIndex = 975
        Me.LinkLabel7.TabStop = True
        Me.LinkLabel7.Text = "說明"
        Me.LinkLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.Transparent
        Me.Label29.ForeColor = System.Drawing.Color.White
        Me.Label29.Location = New System.Drawing.Point(0, 165)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(93, 22)
        Me.Label29.TabIndex = 212
        Me.Label29.Text = "尚需支付"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtC46P
        '
        Me.txtC46P.Location = New System.Drawing.Point(92, 165)
        Me.txtC46P.Name = "txtC46P"
        Me.txtC46P.Size = New System.Drawing.Size(88, 22)
        Me.txtC46P.TabIndex = 213
        Me.txtC46P.TabStop = False
        Me.txtC46P.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtC46
        '
        Me.txtC46.Location = New System.Drawing.Point(92, 139)
        Me.txtC46.Name = "txtC46"
        Me.txtC46.Size = New System.Drawing.Size(88, 22)
        Me.txtC46.TabIndex = 100
        Me.txtC46.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtC12
        '
        Me.TxtC12.Location = New System.Drawing.Point(349, 443)
        Me.TxtC12.Name = "TxtC12"
        Me.TxtC12.Size = New System.Drawing.Size(88, 22)
        Me.TxtC12.TabIndex = 345
        Me.TxtC12.TabStop = False
        Me.TxtC12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtC12.Visible = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Location = New System.Drawing.Point(0, 141)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(93, 22)
        Me.Label20.TabIndex = 210
        Me.Label20.Text = "訂金"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(0, 15)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(93, 22)
        Me.Label19.TabIndex = 208
        Me.Label19.Text = "運費收入"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBox3
        '
        Me.CheckBox3.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox3.ForeColor = System.Drawing.Color.Black
        Me.CheckBox3.Location = New System.Drawing.Point(1050, 313)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(183, 20)
        Me.CheckBox3.TabIndex = 954
        Me.CheckBox3.TabStop = False
        Me.CheckBox3.Text = "【重複銷單】提示"
        Me.CheckBox3.UseVisualStyleBackColor = False
        Me.CheckBox3.Visible = False
        '
        'CheckBox2
        '
        Me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2.ForeColor = System.Drawing.Color.Black
        Me.CheckBox2.Location = New System.Drawing.Point(1050, 289)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(183, 20)
        Me.CheckBox2.TabIndex = 953
        Me.CheckBox2.TabStop = False
        Me.CheckBox2.Text = "【重複報價單】提示"
        Me.CheckBox2.UseVisualStyleBackColor = False
        Me.CheckBox2.Visible = False
        '
        'Txttax3
        '
        Me.Txttax3.Location = New System.Drawing.Point(92, 242)
        Me.Txttax3.Name = "Txttax3"
        Me.Txttax3.Size = New System.Drawing.Size(88, 22)
        Me.Txttax3.TabIndex = 205
        Me.Txttax3.TabStop = False
        Me.Txttax3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.Black
        Me.CheckBox1.Location = New System.Drawing.Point(1050, 263)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(190, 20)
        Me.CheckBox1.TabIndex = 952
        Me.CheckBox1.TabStop = False
        Me.CheckBox1.Text = "【重複訂單】提示"
        Me.CheckBox1.UseVisualStyleBackColor = False
        Me.CheckBox1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TxtC87)
        Me.Panel1.Controls.Add(Me.TxtC77)
        Me.Panel1.Controls.Add(Me.TxtC89)
        Me.Panel1.Controls.Add(Me.txtC70)
        Me.Panel1.Controls.Add(Me.TxtC86)
        Me.Panel1.Controls.Add(Me.TxtC56)
        Me.Panel1.Controls.Add(Me.txtC73)
        Me.Panel1.Controls.Add(Me.txtC72)
        Me.Panel1.Controls.Add(Me.TxtC55)
        Me.Panel1.Controls.Add(Me.Label30)
        Me.Panel1.Controls.Add(Me.TxtIn)
        Me.Panel1.Controls.Add(Me.lblLate)
        Me.Panel1.Controls.Add(Me.txtPS1)
        Me.Panel1.Controls.Add(Me.ComboC45)
        Me.Panel1.Controls.Add(Me.Label28)
        Me.Panel1.Controls.Add(Me.ComboC52)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.TxtC50)
        Me.Panel1.Controls.Add(Me.Label24)
        Me.Panel1.Controls.Add(Me.TxtC51)
        Me.Panel1.Controls.Add(Me.Label25)
        Me.Panel1.Controls.Add(Me.TxtC49)
        Me.Panel1.Controls.Add(Me.Label26)
        Me.Panel1.Controls.Add(Me.TxtC39)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me.TxtC38)
        Me.Panel1.Controls.Add(Me.TxtC40)
        Me.Panel1.Controls.Add(Me.Label22)
        Me.Panel1.Controls.Add(Me.TxtC41)
        Me.Panel1.Controls.Add(Me.Label21)
        Me.Panel1.Controls.Add(Me.TxtC37)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.TxtC12)
        Me.Panel1.Controls.Add(Me.TxtC14)
        Me.Panel1.Controls.Add(Me.TxtC02)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.TxtC13)
        Me.Panel1.Controls.Add(Me.TxtC24)
        Me.Panel1.Controls.Add(Me.TxtA01)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtPS)
        Me.Panel1.Controls.Add(Me.lbl_B39)
        Me.Panel1.Controls.Add(Me.GroupBox3)
        Me.Panel1.Controls.Add(Me.TxtC04Card)
        Me.Panel1.Controls.Add(Me.TxtC04L1)
        Me.Panel1.Controls.Add(Me.TxtC03)
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.txtPhoto)
        Me.Panel1.Controls.Add(Me.TxtC25)
        Me.Panel1.Controls.Add(Me.Label32)
        Me.Panel1.Controls.Add(Me.TxtC04L)
        Me.Panel1.Controls.Add(Me.TxtC26)
        Me.Panel1.Controls.Add(Me.Label33)
        Me.Panel1.Controls.Add(Me.TxtC01)
        Me.Panel1.Controls.Add(Me.ComboC05)
        Me.Panel1.Controls.Add(Me.ComboA02)
        Me.Panel1.Controls.Add(Me.Label34)
        Me.Panel1.Controls.Add(Me.Label35)
        Me.Panel1.Controls.Add(Me.TxtC04)
        Me.Panel1.Controls.Add(Me.Label36)
        Me.Panel1.Controls.Add(Me.TxtC05)
        Me.Panel1.Location = New System.Drawing.Point(1098, 75)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1026, 608)
        Me.Panel1.TabIndex = 958
        Me.Panel1.Visible = False
        '
        'TxtC14
        '
        Me.TxtC14.Location = New System.Drawing.Point(349, 293)
        Me.TxtC14.Name = "TxtC14"
        Me.TxtC14.Size = New System.Drawing.Size(88, 22)
        Me.TxtC14.TabIndex = 347
        Me.TxtC14.TabStop = False
        Me.TxtC14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtC14.Visible = False
        '
        'TxtC02
        '
        Me.TxtC02.Location = New System.Drawing.Point(370, 10)
        Me.TxtC02.Name = "TxtC02"
        Me.TxtC02.Size = New System.Drawing.Size(54, 22)
        Me.TxtC02.TabIndex = 319
        Me.TxtC02.TabStop = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(257, 468)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(93, 22)
        Me.Label11.TabIndex = 342
        Me.Label11.Text = "支付現金"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label11.Visible = False
        '
        'TxtC13
        '
        Me.TxtC13.Location = New System.Drawing.Point(349, 468)
        Me.TxtC13.Name = "TxtC13"
        Me.TxtC13.Size = New System.Drawing.Size(88, 22)
        Me.TxtC13.TabIndex = 343
        Me.TxtC13.TabStop = False
        Me.TxtC13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtC13.Visible = False
        '
        'TxtC24
        '
        Me.TxtC24.Location = New System.Drawing.Point(349, 346)
        Me.TxtC24.Name = "TxtC24"
        Me.TxtC24.Size = New System.Drawing.Size(140, 22)
        Me.TxtC24.TabIndex = 354
        Me.TxtC24.TabStop = False
        Me.TxtC24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.TxtC24.Visible = False
        '
        'TxtA01
        '
        Me.TxtA01.Location = New System.Drawing.Point(-79, 10)
        Me.TxtA01.Name = "TxtA01"
        Me.TxtA01.Size = New System.Drawing.Size(140, 22)
        Me.TxtA01.TabIndex = 317
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(202, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 22)
        Me.Label8.TabIndex = 352
        Me.Label8.Text = "日期"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPS
        '
        Me.txtPS.BackColor = System.Drawing.SystemColors.Window
        Me.txtPS.Location = New System.Drawing.Point(290, 153)
        Me.txtPS.Multiline = True
        Me.txtPS.Name = "txtPS"
        Me.txtPS.ReadOnly = True
        Me.txtPS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPS.Size = New System.Drawing.Size(301, 55)
        Me.txtPS.TabIndex = 333
        '
        'lbl_B39
        '
        Me.lbl_B39.AutoSize = True
        Me.lbl_B39.BackColor = System.Drawing.Color.Transparent
        Me.lbl_B39.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.lbl_B39.Location = New System.Drawing.Point(223, 232)
        Me.lbl_B39.Name = "lbl_B39"
        Me.lbl_B39.Size = New System.Drawing.Size(119, 23)
        Me.lbl_B39.TabIndex = 359
        Me.lbl_B39.Text = "01234--56789--"
        Me.lbl_B39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbl_B39.UseCompatibleTextRendering = True
        Me.lbl_B39.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.txtC46)
        Me.GroupBox3.Controls.Add(Me.txtC46P)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.Txttax3)
        Me.GroupBox3.Controls.Add(Me.TxtC36)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Labeltax3)
        Me.GroupBox3.Controls.Add(Me.TxtC35)
        Me.GroupBox3.Controls.Add(Me.Txttax2)
        Me.GroupBox3.Controls.Add(Me.Txttax1)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.TxtC15)
        Me.GroupBox3.Controls.Add(Me.Labeltax2)
        Me.GroupBox3.Controls.Add(Me.Labeltax1)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.TxtC10)
        Me.GroupBox3.Controls.Add(Me.TxtC11)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(532, 237)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(197, 272)
        Me.GroupBox3.TabIndex = 337
        Me.GroupBox3.TabStop = False
        '
        'TxtC36
        '
        Me.TxtC36.Location = New System.Drawing.Point(92, 15)
        Me.TxtC36.Name = "TxtC36"
        Me.TxtC36.Size = New System.Drawing.Size(88, 22)
        Me.TxtC36.TabIndex = 90
        Me.TxtC36.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(0, 39)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(93, 22)
        Me.Label16.TabIndex = 206
        Me.Label16.Text = "+其他費用"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Labeltax3
        '
        Me.Labeltax3.BackColor = System.Drawing.Color.Transparent
        Me.Labeltax3.ForeColor = System.Drawing.Color.White
        Me.Labeltax3.Location = New System.Drawing.Point(0, 240)
        Me.Labeltax3.Name = "Labeltax3"
        Me.Labeltax3.Size = New System.Drawing.Size(93, 22)
        Me.Labeltax3.TabIndex = 204
        Me.Labeltax3.Text = "含稅總計"
        Me.Labeltax3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC35
        '
        Me.TxtC35.Location = New System.Drawing.Point(92, 39)
        Me.TxtC35.Name = "TxtC35"
        Me.TxtC35.Size = New System.Drawing.Size(88, 22)
        Me.TxtC35.TabIndex = 95
        Me.TxtC35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txttax2
        '
        Me.Txttax2.Location = New System.Drawing.Point(92, 218)
        Me.Txttax2.Name = "Txttax2"
        Me.Txttax2.Size = New System.Drawing.Size(88, 22)
        Me.Txttax2.TabIndex = 203
        Me.Txttax2.TabStop = False
        Me.Txttax2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txttax1
        '
        Me.Txttax1.Location = New System.Drawing.Point(92, 193)
        Me.Txttax1.Name = "Txttax1"
        Me.Txttax1.Size = New System.Drawing.Size(88, 22)
        Me.Txttax1.TabIndex = 202
        Me.Txttax1.TabStop = False
        Me.Txttax1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(0, 113)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 22)
        Me.Label10.TabIndex = 192
        Me.Label10.Text = "=總計"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC15
        '
        Me.TxtC15.Location = New System.Drawing.Point(92, 113)
        Me.TxtC15.Name = "TxtC15"
        Me.TxtC15.Size = New System.Drawing.Size(88, 22)
        Me.TxtC15.TabIndex = 193
        Me.TxtC15.TabStop = False
        Me.TxtC15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Labeltax2
        '
        Me.Labeltax2.BackColor = System.Drawing.Color.Transparent
        Me.Labeltax2.ForeColor = System.Drawing.Color.White
        Me.Labeltax2.Location = New System.Drawing.Point(0, 217)
        Me.Labeltax2.Name = "Labeltax2"
        Me.Labeltax2.Size = New System.Drawing.Size(93, 22)
        Me.Labeltax2.TabIndex = 201
        Me.Labeltax2.Text = "稅額"
        Me.Labeltax2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Labeltax1
        '
        Me.Labeltax1.BackColor = System.Drawing.Color.Transparent
        Me.Labeltax1.ForeColor = System.Drawing.Color.White
        Me.Labeltax1.Location = New System.Drawing.Point(0, 193)
        Me.Labeltax1.Name = "Labeltax1"
        Me.Labeltax1.Size = New System.Drawing.Size(93, 22)
        Me.Labeltax1.TabIndex = 200
        Me.Labeltax1.Text = "未稅額"
        Me.Labeltax1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.ForeColor = System.Drawing.Color.White
        Me.Label14.Location = New System.Drawing.Point(0, 64)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(93, 22)
        Me.Label14.TabIndex = 190
        Me.Label14.Text = "+服務小計"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(0, 89)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(93, 22)
        Me.Label15.TabIndex = 188
        Me.Label15.Text = "+商品小計"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC10
        '
        Me.TxtC10.Location = New System.Drawing.Point(92, 89)
        Me.TxtC10.Name = "TxtC10"
        Me.TxtC10.Size = New System.Drawing.Size(88, 22)
        Me.TxtC10.TabIndex = 189
        Me.TxtC10.TabStop = False
        Me.TxtC10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtC11
        '
        Me.TxtC11.Location = New System.Drawing.Point(92, 64)
        Me.TxtC11.Name = "TxtC11"
        Me.TxtC11.Size = New System.Drawing.Size(88, 22)
        Me.TxtC11.TabIndex = 191
        Me.TxtC11.TabStop = False
        Me.TxtC11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtC04Card
        '
        Me.TxtC04Card.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtC04Card.Location = New System.Drawing.Point(523, 10)
        Me.TxtC04Card.Name = "TxtC04Card"
        Me.TxtC04Card.Size = New System.Drawing.Size(200, 29)
        Me.TxtC04Card.TabIndex = 320
        '
        'TxtC04L1
        '
        Me.TxtC04L1.AutoSize = True
        Me.TxtC04L1.BackColor = System.Drawing.Color.Transparent
        Me.TxtC04L1.LinkColor = System.Drawing.Color.Navy
        Me.TxtC04L1.Location = New System.Drawing.Point(69, 34)
        Me.TxtC04L1.Name = "TxtC04L1"
        Me.TxtC04L1.Size = New System.Drawing.Size(40, 16)
        Me.TxtC04L1.TabIndex = 356
        Me.TxtC04L1.TabStop = True
        Me.TxtC04L1.Text = "查看"
        '
        'TxtC03
        '
        Me.TxtC03.Location = New System.Drawing.Point(-79, 153)
        Me.TxtC03.Multiline = True
        Me.TxtC03.Name = "TxtC03"
        Me.TxtC03.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtC03.Size = New System.Drawing.Size(284, 55)
        Me.TxtC03.TabIndex = 332
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(-177, 129)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(93, 24)
        Me.Label18.TabIndex = 351
        Me.Label18.Text = "服務員"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.ForeColor = System.Drawing.Color.White
        Me.Label31.Location = New System.Drawing.Point(257, 318)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(93, 22)
        Me.Label31.TabIndex = 338
        Me.Label31.Text = "儲值抵扣"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label31.Visible = False
        '
        'txtPhoto
        '
        Me.txtPhoto.Location = New System.Drawing.Point(47, 406)
        Me.txtPhoto.Name = "txtPhoto"
        Me.txtPhoto.Size = New System.Drawing.Size(471, 22)
        Me.txtPhoto.TabIndex = 358
        Me.txtPhoto.TabStop = False
        Me.txtPhoto.Visible = False
        '
        'TxtC25
        '
        Me.TxtC25.Location = New System.Drawing.Point(349, 318)
        Me.TxtC25.Name = "TxtC25"
        Me.TxtC25.Size = New System.Drawing.Size(88, 22)
        Me.TxtC25.TabIndex = 339
        Me.TxtC25.TabStop = False
        Me.TxtC25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtC25.Visible = False
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.Transparent
        Me.Label32.ForeColor = System.Drawing.Color.White
        Me.Label32.Location = New System.Drawing.Point(257, 270)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(93, 22)
        Me.Label32.TabIndex = 340
        Me.Label32.Text = "儲值存入"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label32.Visible = False
        '
        'TxtC04L
        '
        Me.TxtC04L.AutoSize = True
        Me.TxtC04L.BackColor = System.Drawing.Color.Transparent
        Me.TxtC04L.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtC04L.ForeColor = System.Drawing.Color.Navy
        Me.TxtC04L.Location = New System.Drawing.Point(69, 34)
        Me.TxtC04L.Name = "TxtC04L"
        Me.TxtC04L.Size = New System.Drawing.Size(105, 16)
        Me.TxtC04L.TabIndex = 357
        Me.TxtC04L.Text = "儲值：1234567"
        Me.TxtC04L.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC26
        '
        Me.TxtC26.Location = New System.Drawing.Point(349, 269)
        Me.TxtC26.Name = "TxtC26"
        Me.TxtC26.Size = New System.Drawing.Size(88, 22)
        Me.TxtC26.TabIndex = 341
        Me.TxtC26.TabStop = False
        Me.TxtC26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtC26.Visible = False
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.ForeColor = System.Drawing.Color.White
        Me.Label33.Location = New System.Drawing.Point(201, 153)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(93, 22)
        Me.Label33.TabIndex = 360
        Me.Label33.Text = "顧客備註"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC01
        '
        Me.TxtC01.Location = New System.Drawing.Point(260, 10)
        Me.TxtC01.Name = "TxtC01"
        Me.TxtC01.Size = New System.Drawing.Size(102, 22)
        Me.TxtC01.TabIndex = 318
        '
        'ComboC05
        '
        Me.ComboC05.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC05.FormattingEnabled = True
        Me.ComboC05.Location = New System.Drawing.Point(-79, 129)
        Me.ComboC05.Name = "ComboC05"
        Me.ComboC05.Size = New System.Drawing.Size(140, 24)
        Me.ComboC05.TabIndex = 331
        '
        'ComboA02
        '
        Me.ComboA02.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboA02.FormattingEnabled = True
        Me.ComboA02.Location = New System.Drawing.Point(349, 374)
        Me.ComboA02.Name = "ComboA02"
        Me.ComboA02.Size = New System.Drawing.Size(140, 24)
        Me.ComboA02.TabIndex = 350
        Me.ComboA02.TabStop = False
        Me.ComboA02.Visible = False
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.ForeColor = System.Drawing.Color.White
        Me.Label34.Location = New System.Drawing.Point(-177, 34)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(93, 22)
        Me.Label34.TabIndex = 349
        Me.Label34.Text = "顧客代碼"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.ForeColor = System.Drawing.Color.White
        Me.Label35.Location = New System.Drawing.Point(251, 374)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(93, 24)
        Me.Label35.TabIndex = 348
        Me.Label35.Text = "店點代號"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label35.Visible = False
        '
        'TxtC04
        '
        Me.TxtC04.Location = New System.Drawing.Point(-79, 34)
        Me.TxtC04.Name = "TxtC04"
        Me.TxtC04.Size = New System.Drawing.Size(140, 22)
        Me.TxtC04.TabIndex = 321
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.ForeColor = System.Drawing.Color.White
        Me.Label36.Location = New System.Drawing.Point(433, 10)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(89, 22)
        Me.Label36.TabIndex = 361
        Me.Label36.Text = "卡片條碼"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC05
        '
        Me.TxtC05.Location = New System.Drawing.Point(-79, 128)
        Me.TxtC05.Name = "TxtC05"
        Me.TxtC05.Size = New System.Drawing.Size(140, 22)
        Me.TxtC05.TabIndex = 330
        Me.TxtC05.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.ComboC63)
        Me.GroupBox4.Controls.Add(Me.LabC63)
        Me.GroupBox4.Controls.Add(Me.ComboEmp)
        Me.GroupBox4.Controls.Add(Me.Label39)
        Me.GroupBox4.Location = New System.Drawing.Point(699, 13)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(211, 91)
        Me.GroupBox4.TabIndex = 962
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "第二步：設定匯入目的地"
        '
        'Cknote
        '
        Me.Cknote.Location = New System.Drawing.Point(727, 147)
        Me.Cknote.Name = "Cknote"
        Me.Cknote.Size = New System.Drawing.Size(237, 27)
        Me.Cknote.TabIndex = 964
        Me.Cknote.Text = "賣家備註加入訂單備註"
        Me.Cknote.UseVisualStyleBackColor = True
        '
        'DLp
        '
        Me.DLp.DataPropertyName = "DLp"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.Black
        Me.DLp.DefaultCellStyle = DataGridViewCellStyle11
        Me.DLp.HeaderText = "刪"
        Me.DLp.Name = "DLp"
        Me.DLp.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DLp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DLp.Width = 30
        '
        '編號1
        '
        Me.編號1.DataPropertyName = "編號"
        Me.編號1.HeaderText = "編號"
        Me.編號1.Name = "編號1"
        '
        '序號
        '
        Me.序號.DataPropertyName = "序號"
        Me.序號.HeaderText = "序號"
        Me.序號.Name = "序號"
        '
        '商品代碼
        '
        Me.商品代碼.DataPropertyName = "商品代碼"
        Me.商品代碼.HeaderText = "EzTooL商品代碼"
        Me.商品代碼.Name = "商品代碼"
        '
        '商品名稱
        '
        Me.商品名稱.DataPropertyName = "商品名稱"
        Me.商品名稱.HeaderText = "EzTooL商品名稱"
        Me.商品名稱.Name = "商品名稱"
        '
        '商品數量
        '
        Me.商品數量.DataPropertyName = "商品數量"
        Me.商品數量.HeaderText = "商品數量"
        Me.商品數量.Name = "商品數量"
        '
        '商品單價
        '
        Me.商品單價.DataPropertyName = "商品單價"
        Me.商品單價.HeaderText = "商品單價"
        Me.商品單價.Name = "商品單價"
        '
        '組合商品
        '
        Me.組合商品.DataPropertyName = "組合商品"
        Me.組合商品.HeaderText = "組合商品"
        Me.組合商品.Name = "組合商品"
        '
        '平台名稱
        '
        Me.平台名稱.DataPropertyName = "平台名稱"
        Me.平台名稱.HeaderText = "平台名稱"
        Me.平台名稱.Name = "平台名稱"
        '
        '比對結果
        '
        Me.比對結果.DataPropertyName = "比對結果"
        Me.比對結果.HeaderText = "比對結果"
        Me.比對結果.Name = "比對結果"
        '
        '蝦皮商品代碼
        '
        Me.蝦皮商品代碼.DataPropertyName = "蝦皮商品代碼"
        Me.蝦皮商品代碼.HeaderText = "蝦皮商品代碼"
        Me.蝦皮商品代碼.Name = "蝦皮商品代碼"
        '
        '蝦皮商品名稱
        '
        Me.蝦皮商品名稱.DataPropertyName = "蝦皮商品名稱"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.蝦皮商品名稱.DefaultCellStyle = DataGridViewCellStyle12
        Me.蝦皮商品名稱.HeaderText = "蝦皮商品名稱"
        Me.蝦皮商品名稱.Name = "蝦皮商品名稱"
        '
        'item_id
        '
        Me.item_id.DataPropertyName = "item_id"
        Me.item_id.HeaderText = "item_id"
        Me.item_id.Name = "item_id"
        Me.item_id.Visible = False
        '
        'variation_id
        '
        Me.variation_id.DataPropertyName = "variation_id"
        Me.variation_id.HeaderText = "variation_id"
        Me.variation_id.Name = "variation_id"
        Me.variation_id.Visible = False
        '
        '商品金額
        '
        Me.商品金額.DataPropertyName = "商品金額"
        Me.商品金額.HeaderText = "商品金額"
        Me.商品金額.Name = "商品金額"
        Me.商品金額.Visible = False
        '
        'frmCustOrderInput_API_V2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.Cknote)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.TL2)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.CheckAuto)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.ComboAPIDWHID)
        Me.Controls.Add(Me.LinkLabel6)
        Me.Controls.Add(Me.TxtC62)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.LabC59)
        Me.Controls.Add(Me.TxtC59)
        Me.Controls.Add(Me.txtC42)
        Me.Controls.Add(Me.LabelC46)
        Me.Controls.Add(Me.TxtC60)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LinkLabel7)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmCustOrderInput_API_V2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmCustOrderInput_API_V2"
        CType(Me.gvP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanLoad.ResumeLayout(False)
        Me.PanLoad.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.gvOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
