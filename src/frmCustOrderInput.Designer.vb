Partial Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        dim dataGridViewCellStyle7 as System.Windows.Forms.DataGridViewCellStyle = new System.Windows.Forms.DataGridViewCellStyle()
        dim dataGridViewCellStyle8 as System.Windows.Forms.DataGridViewCellStyle = new System.Windows.Forms.DataGridViewCellStyle()
        dim dataGridViewCellStyle1 as System.Windows.Forms.DataGridViewCellStyle = new System.Windows.Forms.DataGridViewCellStyle()
        dim dataGridViewCellStyle2 as System.Windows.Forms.DataGridViewCellStyle = new System.Windows.Forms.DataGridViewCellStyle()
        me.Label26 = new System.Windows.Forms.Label()
        me.TxtC39 = new System.Windows.Forms.TextBox()
        me.Label23 = new System.Windows.Forms.Label()
        me.TxtC38 = new System.Windows.Forms.TextBox()
        me.TxtC40 = new System.Windows.Forms.TextBox()
        me.Label22 = new System.Windows.Forms.Label()
        me.TxtC41 = new System.Windows.Forms.TextBox()
        me.Label21 = new System.Windows.Forms.Label()
        me.TxtC37 = new System.Windows.Forms.TextBox()
        me.Label17 = new System.Windows.Forms.Label()
        me.Label13 = new System.Windows.Forms.Label()
        me.Label6 = new System.Windows.Forms.Label()
        me.Label7 = new System.Windows.Forms.Label()
        me.Label12 = new System.Windows.Forms.Label()
        me.TxtC12 = new System.Windows.Forms.TextBox()
        me.TxtC14 = new System.Windows.Forms.TextBox()
        me.TxtC02 = new System.Windows.Forms.TextBox()
        me.Label9 = new System.Windows.Forms.Label()
        me.TxtC49 = new System.Windows.Forms.TextBox()
        me.Label11 = new System.Windows.Forms.Label()
        me.TxtC13 = new System.Windows.Forms.TextBox()
        me.txtC70 = new System.Windows.Forms.TextBox()
        me.txtC42 = new System.Windows.Forms.TextBox()
        me.LabelC46 = new System.Windows.Forms.Label()
        me.Label37 = new System.Windows.Forms.Label()
        me.TxtC60 = new System.Windows.Forms.TextBox()
        me.LabC59 = new System.Windows.Forms.Label()
        me.TxtC77 = new System.Windows.Forms.TextBox()
        me.Label38 = new System.Windows.Forms.Label()
        me.txtC73 = new System.Windows.Forms.TextBox()
        me.txtC72 = new System.Windows.Forms.TextBox()
        me.TxtC56 = new System.Windows.Forms.TextBox()
        me.TxtC55 = new System.Windows.Forms.TextBox()
        me.TxtC62 = new System.Windows.Forms.TextBox()
        me.Label30 = new System.Windows.Forms.Label()
        me.TxtIn = new System.Windows.Forms.TextBox()
        me.lblLate = new System.Windows.Forms.Label()
        me.txtPS1 = new System.Windows.Forms.TextBox()
        me.ComboC45 = new System.Windows.Forms.ComboBox()
        me.Label28 = new System.Windows.Forms.Label()
        me.G1D = new System.Windows.Forms.DataGridViewButtonColumn()
        me.ComboC52 = new System.Windows.Forms.ComboBox()
        me.Label27 = new System.Windows.Forms.Label()
        me.G2D = new System.Windows.Forms.DataGridViewButtonColumn()
        me.G2Image = new System.Windows.Forms.DataGridViewImageColumn()
        me.TxtC50 = new System.Windows.Forms.TextBox()
        me.Label24 = new System.Windows.Forms.Label()
        me.TxtC51 = new System.Windows.Forms.TextBox()
        me.Label25 = new System.Windows.Forms.Label()
        me.TxtC24 = new System.Windows.Forms.TextBox()
        me.TxtA01 = new System.Windows.Forms.TextBox()
        me.TxtC04L1 = new System.Windows.Forms.LinkLabel()
        me.TxtC03 = new System.Windows.Forms.TextBox()
        me.Label18 = new System.Windows.Forms.Label()
        me.Label31 = new System.Windows.Forms.Label()
        me.txtPhoto = new System.Windows.Forms.TextBox()
        me.TxtC25 = new System.Windows.Forms.TextBox()
        me.Label32 = new System.Windows.Forms.Label()
        me.TxtC04L = new System.Windows.Forms.Label()
        me.TxtC26 = new System.Windows.Forms.TextBox()
        me.TxtC04Card = new System.Windows.Forms.TextBox()
        me.Label8 = new System.Windows.Forms.Label()
        me.TxtC59 = new System.Windows.Forms.TextBox()
        me.lbl_B39 = new System.Windows.Forms.Label()
        me.GroupBox3 = new System.Windows.Forms.GroupBox()
        me.txtC46 = new System.Windows.Forms.TextBox()
        me.txtC46P = new System.Windows.Forms.TextBox()
        me.Label29 = new System.Windows.Forms.Label()
        me.Label20 = new System.Windows.Forms.Label()
        me.Label19 = new System.Windows.Forms.Label()
        me.Txttax3 = new System.Windows.Forms.TextBox()
        me.TxtC36 = new System.Windows.Forms.TextBox()
        me.Label16 = new System.Windows.Forms.Label()
        me.Labeltax3 = new System.Windows.Forms.Label()
        me.TxtC35 = new System.Windows.Forms.TextBox()
        me.Txttax2 = new System.Windows.Forms.TextBox()
        me.Txttax1 = new System.Windows.Forms.TextBox()
        me.Label10 = new System.Windows.Forms.Label()
        me.TxtC15 = new System.Windows.Forms.TextBox()
        me.Labeltax2 = new System.Windows.Forms.Label()
        me.Labeltax1 = new System.Windows.Forms.Label()
        me.Label14 = new System.Windows.Forms.Label()
        me.Label15 = new System.Windows.Forms.Label()
        me.TxtC10 = new System.Windows.Forms.TextBox()
        me.TxtC11 = new System.Windows.Forms.TextBox()
        me.txtPS = new System.Windows.Forms.TextBox()
        me.List2 = new System.Windows.Forms.ListBox()
        me.LabC63 = new System.Windows.Forms.Label()
        me.LinkLabel3 = new System.Windows.Forms.LinkLabel()
        me.ComboC122 = new System.Windows.Forms.ComboBox()
        me.CheckOPEN = new System.Windows.Forms.CheckBox()
        me.btnIn = new System.Windows.Forms.Button()
        me.Label1 = new System.Windows.Forms.Label()
        me.Label3 = new System.Windows.Forms.Label()
        me.lblErr = new System.Windows.Forms.Label()
        me.lblRt = new System.Windows.Forms.Label()
        me.btnClose = new System.Windows.Forms.Button()
        me.OpenFileDialog1 = new System.Windows.Forms.OpenFileDialog()
        me.lblFile = new System.Windows.Forms.Label()
        me.btnOpen = new System.Windows.Forms.Button()
        me.GroupBox1 = new System.Windows.Forms.GroupBox()
        me.ComboAPIDWHID = new System.Windows.Forms.ComboBox()
        me.ComboAPID = new System.Windows.Forms.ComboBox()
        me.LabAPID = new System.Windows.Forms.Label()
        me.LabelCUS = new System.Windows.Forms.Label()
        me.LabC = new System.Windows.Forms.Label()
        me.TxtC = new System.Windows.Forms.TextBox()
        me.Label46 = new System.Windows.Forms.Label()
        me.ComboCUS = new System.Windows.Forms.ComboBox()
        me.LabDown = new System.Windows.Forms.Label()
        me.ComboDown = new System.Windows.Forms.ComboBox()
        me.CheckBox4 = new System.Windows.Forms.CheckBox()
        me.lblCount = new System.Windows.Forms.Label()
        me.Label40 = new System.Windows.Forms.Label()
        me.Label41 = new System.Windows.Forms.Label()
        me.btnAgain = new System.Windows.Forms.Button()
        me.CheckBox3 = new System.Windows.Forms.CheckBox()
        me.CheckBox2 = new System.Windows.Forms.CheckBox()
        me.CheckBox1 = new System.Windows.Forms.CheckBox()
        me.Panel1 = new System.Windows.Forms.Panel()
        me.TxtC87 = new System.Windows.Forms.TextBox()
        me.TxtC89 = new System.Windows.Forms.TextBox()
        me.TxtC86 = new System.Windows.Forms.TextBox()
        me.Label33 = new System.Windows.Forms.Label()
        me.TxtC01 = new System.Windows.Forms.TextBox()
        me.ComboC05 = new System.Windows.Forms.ComboBox()
        me.ComboA02 = new System.Windows.Forms.ComboBox()
        me.Label34 = new System.Windows.Forms.Label()
        me.Label35 = new System.Windows.Forms.Label()
        me.TxtC04 = new System.Windows.Forms.TextBox()
        me.Label36 = new System.Windows.Forms.Label()
        me.TxtC05 = new System.Windows.Forms.TextBox()
        me.LinkLabel2 = new System.Windows.Forms.LinkLabel()
        me.Label5 = new System.Windows.Forms.Label()
        me.Label4 = new System.Windows.Forms.Label()
        me.Labelorder = new System.Windows.Forms.Label()
        me.Label2 = new System.Windows.Forms.Label()
        me.btnAdd = new System.Windows.Forms.Button()
        me.gvOrder = new System.Windows.Forms.DataGridView()
        me.DL = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.編號 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.明細 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.訂購日期 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.訂購人 = new System.Windows.Forms.DataGridViewButtonColumn()
        me.訂購人行動電話 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.訂購人電話 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.收件人 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.收件人行動電話 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.收件人電話 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.郵遞區號 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.收件地址 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.服務員 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.訂金 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.運費 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.折扣 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.訂單備註 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.物流商 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.物流方式 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.物流名稱 = new System.Windows.Forms.DataGridViewButtonColumn()
        me.統一編號 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.發票抬頭 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.顧客付款方式 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.顧客付款方式名稱 = new System.Windows.Forms.DataGridViewButtonColumn()
        me.收件人EMail = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.預計出貨日 = new System.Windows.Forms.DataGridViewTextBoxColumn()
        me.ComboC63 = new System.Windows.Forms.ComboBox()
        me.gvP = new System.Windows.Forms.DataGridView()
        me.DLp = new System.Windows.Forms.DataGridViewButtonColumn()
        me.Labelpro = new System.Windows.Forms.Label()
        me.Labelmoney = new System.Windows.Forms.Label()
        me.TL2 = new System.Windows.Forms.Label()
        me.TL1 = new System.Windows.Forms.Label()
        me.GroupBox2 = new System.Windows.Forms.GroupBox()
        me.PanLoad = new System.Windows.Forms.Panel()
        me.LabLoad = new System.Windows.Forms.Label()
        me.ProgressBar1 = new System.Windows.Forms.ProgressBar()
        me.ComboSort = new System.Windows.Forms.ComboBox()
        me.Linkckad = new System.Windows.Forms.LinkLabel()
        me.LinkLabel1 = new System.Windows.Forms.LinkLabel()
        me.LinkLabel4 = new System.Windows.Forms.LinkLabel()
        me.lKC705C1 = new System.Windows.Forms.LinkLabel()
        me.ComboEmp = new System.Windows.Forms.ComboBox()
        me.Label39 = new System.Windows.Forms.Label()
        me.lKList = new System.Windows.Forms.LinkLabel()
        me.LinkLabel5 = new System.Windows.Forms.LinkLabel()
        me.LinkLabOption = new System.Windows.Forms.LinkLabel()
        me.LinkLabel6 = new System.Windows.Forms.LinkLabel()
        me.LinkLabel7 = new System.Windows.Forms.LinkLabel()
        me.BackgroundWorkerBKCk = New System.ComponentModel.BackgroundWorker()
        me.LabDownspp = new System.Windows.Forms.Label()
        me.ComboDownSpp = new System.Windows.Forms.ComboBox()
        me.GroupBox3.SuspendLayout
        me.GroupBox1.SuspendLayout
        me.Panel1.SuspendLayout
        CType(me.gvOrder,System.ComponentModel.ISupportInitialize).BeginInit
        CType(me.gvP,System.ComponentModel.ISupportInitialize).BeginInit
        me.GroupBox2.SuspendLayout
        me.PanLoad.SuspendLayout
        me.SuspendLayout
        '
        'Label26
        '
        me.Label26.BackColor = System.Drawing.Color.Transparent
        me.Label26.ForeColor = System.Drawing.Color.White
        me.Label26.Location = new System.Drawing.Point(-177, 58)
        me.Label26.Name = "Label26"
        me.Label26.Size = new System.Drawing.Size(93, 24)
        me.Label26.TabIndex = 366
        me.Label26.Text = "訂購人"
        me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC39
        '
        me.TxtC39.Location = new System.Drawing.Point(-3, 105)
        me.TxtC39.Name = "TxtC39"
        me.TxtC39.Size = new System.Drawing.Size(667, 22)
        me.TxtC39.TabIndex = 329
        '
        'Label23
        '
        me.Label23.BackColor = System.Drawing.Color.Transparent
        me.Label23.ForeColor = System.Drawing.Color.White
        me.Label23.Location = new System.Drawing.Point(-177, 105)
        me.Label23.Name = "Label23"
        me.Label23.Size = new System.Drawing.Size(93, 22)
        me.Label23.TabIndex = 365
        me.Label23.Text = "收件地址"
        me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC38
        '
        me.TxtC38.Location = new System.Drawing.Point(-79, 105)
        me.TxtC38.Name = "TxtC38"
        me.TxtC38.Size = new System.Drawing.Size(68, 22)
        me.TxtC38.TabIndex = 328
        '
        'TxtC40
        '
        me.TxtC40.Location = new System.Drawing.Point(260, 82)
        me.TxtC40.Name = "TxtC40"
        me.TxtC40.Size = new System.Drawing.Size(140, 22)
        me.TxtC40.TabIndex = 326
        '
        'Label22
        '
        me.Label22.BackColor = System.Drawing.Color.Transparent
        me.Label22.ForeColor = System.Drawing.Color.White
        me.Label22.Location = new System.Drawing.Point(115, 82)
        me.Label22.Name = "Label22"
        me.Label22.Size = new System.Drawing.Size(140, 24)
        me.Label22.TabIndex = 364
        me.Label22.Text = "收件人行動電話"
        me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC41
        '
        me.TxtC41.Location = new System.Drawing.Point(523, 82)
        me.TxtC41.Name = "TxtC41"
        me.TxtC41.Size = new System.Drawing.Size(140, 22)
        me.TxtC41.TabIndex = 327
        '
        'Label21
        '
        me.Label21.BackColor = System.Drawing.Color.Transparent
        me.Label21.ForeColor = System.Drawing.Color.White
        me.Label21.Location = new System.Drawing.Point(412, 82)
        me.Label21.Name = "Label21"
        me.Label21.Size = new System.Drawing.Size(110, 24)
        me.Label21.TabIndex = 363
        me.Label21.Text = "收件人電話"
        me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC37
        '
        me.TxtC37.Location = new System.Drawing.Point(-79, 82)
        me.TxtC37.Name = "TxtC37"
        me.TxtC37.Size = new System.Drawing.Size(140, 22)
        me.TxtC37.TabIndex = 325
        '
        'Label17
        '
        me.Label17.BackColor = System.Drawing.Color.Transparent
        me.Label17.ForeColor = System.Drawing.Color.White
        me.Label17.Location = new System.Drawing.Point(-177, 82)
        me.Label17.Name = "Label17"
        me.Label17.Size = new System.Drawing.Size(93, 24)
        me.Label17.TabIndex = 362
        me.Label17.Text = "收件人"
        me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        me.Label13.BackColor = System.Drawing.Color.Transparent
        me.Label13.ForeColor = System.Drawing.Color.White
        me.Label13.Location = new System.Drawing.Point(257, 293)
        me.Label13.Name = "Label13"
        me.Label13.Size = new System.Drawing.Size(93, 22)
        me.Label13.TabIndex = 346
        me.Label13.Text = "回數券抵扣"
        me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        me.Label13.Visible = false
        '
        'Label6
        '
        me.Label6.BackColor = System.Drawing.Color.Transparent
        me.Label6.ForeColor = System.Drawing.Color.White
        me.Label6.Location = new System.Drawing.Point(-178, 153)
        me.Label6.Name = "Label6"
        me.Label6.Size = new System.Drawing.Size(93, 22)
        me.Label6.TabIndex = 355
        me.Label6.Text = "訂單備註"
        me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        me.Label7.BackColor = System.Drawing.Color.Transparent
        me.Label7.ForeColor = System.Drawing.Color.White
        me.Label7.Location = new System.Drawing.Point(-178, 10)
        me.Label7.Name = "Label7"
        me.Label7.Size = new System.Drawing.Size(93, 22)
        me.Label7.TabIndex = 353
        me.Label7.Text = "訂單單號"
        me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        me.Label12.BackColor = System.Drawing.Color.Transparent
        me.Label12.ForeColor = System.Drawing.Color.White
        me.Label12.Location = new System.Drawing.Point(257, 443)
        me.Label12.Name = "Label12"
        me.Label12.Size = new System.Drawing.Size(93, 22)
        me.Label12.TabIndex = 344
        me.Label12.Text = "支付刷卡"
        me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        me.Label12.Visible = false
        '
        'TxtC12
        '
        me.TxtC12.Location = new System.Drawing.Point(349, 443)
        me.TxtC12.Name = "TxtC12"
        me.TxtC12.Size = new System.Drawing.Size(88, 22)
        me.TxtC12.TabIndex = 345
        me.TxtC12.TabStop = false
        me.TxtC12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        me.TxtC12.Visible = false
        '
        'TxtC14
        '
        me.TxtC14.Location = new System.Drawing.Point(349, 293)
        me.TxtC14.Name = "TxtC14"
        me.TxtC14.Size = new System.Drawing.Size(88, 22)
        me.TxtC14.TabIndex = 347
        me.TxtC14.TabStop = false
        me.TxtC14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        me.TxtC14.Visible = false
        '
        'TxtC02
        '
        me.TxtC02.Location = new System.Drawing.Point(370, 10)
        me.TxtC02.Name = "TxtC02"
        me.TxtC02.Size = new System.Drawing.Size(54, 22)
        me.TxtC02.TabIndex = 319
        me.TxtC02.TabStop = false
        '
        'Label9
        '
        me.Label9.BackColor = System.Drawing.Color.Transparent
        me.Label9.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.Label9.ForeColor = System.Drawing.Color.Black
        me.Label9.Location = new System.Drawing.Point(12, 26)
        me.Label9.Name = "Label9"
        me.Label9.Size = new System.Drawing.Size(86, 24)
        me.Label9.TabIndex = 355
        me.Label9.Text = "讀取檔案"
        me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC49
        '
        me.TxtC49.Location = new System.Drawing.Point(-79, 58)
        me.TxtC49.Name = "TxtC49"
        me.TxtC49.Size = new System.Drawing.Size(140, 22)
        me.TxtC49.TabIndex = 322
        '
        'Label11
        '
        me.Label11.BackColor = System.Drawing.Color.Transparent
        me.Label11.ForeColor = System.Drawing.Color.White
        me.Label11.Location = new System.Drawing.Point(257, 468)
        me.Label11.Name = "Label11"
        me.Label11.Size = new System.Drawing.Size(93, 22)
        me.Label11.TabIndex = 342
        me.Label11.Text = "支付現金"
        me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        me.Label11.Visible = false
        '
        'TxtC13
        '
        me.TxtC13.Location = new System.Drawing.Point(349, 468)
        me.TxtC13.Name = "TxtC13"
        me.TxtC13.Size = new System.Drawing.Size(88, 22)
        me.TxtC13.TabIndex = 343
        me.TxtC13.TabStop = false
        me.TxtC13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        me.TxtC13.Visible = false
        '
        'txtC70
        '
        me.txtC70.Location = new System.Drawing.Point(57, 529)
        me.txtC70.Name = "txtC70"
        me.txtC70.Size = new System.Drawing.Size(116, 22)
        me.txtC70.TabIndex = 922
        me.txtC70.Visible = false
        '
        'txtC42
        '
        me.txtC42.Location = new System.Drawing.Point(1455, 163)
        me.txtC42.Name = "txtC42"
        me.txtC42.Size = new System.Drawing.Size(447, 22)
        me.txtC42.TabIndex = 919
        '
        'LabelC46
        '
        me.LabelC46.BackColor = System.Drawing.Color.Transparent
        me.LabelC46.ForeColor = System.Drawing.Color.White
        me.LabelC46.Location = new System.Drawing.Point(527, 360)
        me.LabelC46.Name = "LabelC46"
        me.LabelC46.Size = new System.Drawing.Size(115, 22)
        me.LabelC46.TabIndex = 918
        me.LabelC46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        me.LabelC46.Visible = false
        '
        'Label37
        '
        me.Label37.BackColor = System.Drawing.Color.Transparent
        me.Label37.ForeColor = System.Drawing.Color.White
        me.Label37.Location = new System.Drawing.Point(261, 278)
        me.Label37.Name = "Label37"
        me.Label37.Size = new System.Drawing.Size(93, 22)
        me.Label37.TabIndex = 913
        me.Label37.Text = "物流商"
        me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        me.Label37.Visible = false
        '
        'TxtC60
        '
        me.TxtC60.Location = new System.Drawing.Point(729, 278)
        me.TxtC60.Name = "TxtC60"
        me.TxtC60.Size = new System.Drawing.Size(133, 22)
        me.TxtC60.TabIndex = 914
        me.TxtC60.Visible = false
        '
        'LabC59
        '
        me.LabC59.BackColor = System.Drawing.Color.Transparent
        me.LabC59.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.LabC59.ForeColor = System.Drawing.Color.Navy
        me.LabC59.Location = new System.Drawing.Point(486, 281)
        me.LabC59.Name = "LabC59"
        me.LabC59.Size = new System.Drawing.Size(157, 16)
        me.LabC59.TabIndex = 917
        me.LabC59.Text = "xxxx,貨到收款"
        me.LabC59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        me.LabC59.Visible = false
        '
        'TxtC77
        '
        me.TxtC77.Location = new System.Drawing.Point(143, 282)
        me.TxtC77.Name = "TxtC77"
        me.TxtC77.Size = new System.Drawing.Size(62, 22)
        me.TxtC77.TabIndex = 417
        me.TxtC77.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        me.TxtC77.Visible = false
        '
        'Label38
        '
        me.Label38.BackColor = System.Drawing.Color.Transparent
        me.Label38.ForeColor = System.Drawing.Color.White
        me.Label38.Location = new System.Drawing.Point(636, 278)
        me.Label38.Name = "Label38"
        me.Label38.Size = new System.Drawing.Size(90, 22)
        me.Label38.TabIndex = 915
        me.Label38.Text = "物流單號"
        me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        me.Label38.Visible = false
        '
        'txtC73
        '
        me.txtC73.BackColor = System.Drawing.SystemColors.Window
        me.txtC73.Location = new System.Drawing.Point(408, 558)
        me.txtC73.Multiline = true
        me.txtC73.Name = "txtC73"
        me.txtC73.ReadOnly = true
        me.txtC73.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        me.txtC73.Size = new System.Drawing.Size(278, 42)
        me.txtC73.TabIndex = 921
        '
        'txtC72
        '
        me.txtC72.BackColor = System.Drawing.SystemColors.Window
        me.txtC72.Location = new System.Drawing.Point(75, 558)
        me.txtC72.Multiline = true
        me.txtC72.Name = "txtC72"
        me.txtC72.ReadOnly = true
        me.txtC72.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        me.txtC72.Size = new System.Drawing.Size(326, 41)
        me.txtC72.TabIndex = 920
        '
        'TxtC56
        '
        me.TxtC56.Location = new System.Drawing.Point(241, 249)
        me.TxtC56.Name = "TxtC56"
        me.TxtC56.Size = new System.Drawing.Size(445, 22)
        me.TxtC56.TabIndex = 377
        '
        'TxtC55
        '
        me.TxtC55.Location = new System.Drawing.Point(-128, 247)
        me.TxtC55.Name = "TxtC55"
        me.TxtC55.Size = new System.Drawing.Size(140, 22)
        me.TxtC55.TabIndex = 376
        '
        'TxtC62
        '
        me.TxtC62.Location = new System.Drawing.Point(423, 278)
        me.TxtC62.Name = "TxtC62"
        me.TxtC62.Size = new System.Drawing.Size(54, 22)
        me.TxtC62.TabIndex = 916
        me.TxtC62.Visible = false
        '
        'Label30
        '
        me.Label30.BackColor = System.Drawing.Color.Transparent
        me.Label30.ForeColor = System.Drawing.Color.White
        me.Label30.Location = new System.Drawing.Point(-176, 204)
        me.Label30.Name = "Label30"
        me.Label30.Size = new System.Drawing.Size(93, 40)
        me.Label30.TabIndex = 375
        me.Label30.Text = "商品條碼"
        me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtIn
        '
        me.TxtIn.Font = new System.Drawing.Font("Arial", 18!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.TxtIn.Location = new System.Drawing.Point(-79, 209)
        me.TxtIn.Name = "TxtIn"
        me.TxtIn.Size = new System.Drawing.Size(284, 35)
        me.TxtIn.TabIndex = 374
        '
        'lblLate
        '
        me.lblLate.AutoSize = true
        me.lblLate.BackColor = System.Drawing.Color.Transparent
        me.lblLate.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.lblLate.ForeColor = System.Drawing.Color.DarkRed
        me.lblLate.Location = new System.Drawing.Point(206, 34)
        me.lblLate.Name = "lblLate"
        me.lblLate.Size = new System.Drawing.Size(0, 16)
        me.lblLate.TabIndex = 373
        me.lblLate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        me.lblLate.Visible = false
        '
        'txtPS1
        '
        me.txtPS1.BackColor = System.Drawing.SystemColors.Window
        me.txtPS1.Location = new System.Drawing.Point(593, 153)
        me.txtPS1.Multiline = true
        me.txtPS1.Name = "txtPS1"
        me.txtPS1.ReadOnly = true
        me.txtPS1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        me.txtPS1.Size = new System.Drawing.Size(130, 55)
        me.txtPS1.TabIndex = 334
        '
        'ComboC45
        '
        me.ComboC45.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        me.ComboC45.FormattingEnabled = true
        me.ComboC45.Location = new System.Drawing.Point(523, 128)
        me.ComboC45.Name = "ComboC45"
        me.ComboC45.Size = new System.Drawing.Size(140, 24)
        me.ComboC45.TabIndex = 372
        me.ComboC45.TabStop = false
        '
        'Label28
        '
        me.Label28.BackColor = System.Drawing.Color.Transparent
        me.Label28.ForeColor = System.Drawing.Color.White
        me.Label28.Location = new System.Drawing.Point(425, 127)
        me.Label28.Name = "Label28"
        me.Label28.Size = new System.Drawing.Size(93, 24)
        me.Label28.TabIndex = 371
        me.Label28.Text = "訂單狀態"
        me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'G1D
        '
        me.G1D.DataPropertyName = "G1D"
        me.G1D.HeaderText = "G1D"
        me.G1D.Name = "G1D"
        me.G1D.ReadOnly = true
        me.G1D.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        me.G1D.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ComboC52
        '
        me.ComboC52.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        me.ComboC52.FormattingEnabled = true
        me.ComboC52.Location = new System.Drawing.Point(260, 129)
        me.ComboC52.Name = "ComboC52"
        me.ComboC52.Size = new System.Drawing.Size(140, 24)
        me.ComboC52.TabIndex = 370
        '
        'Label27
        '
        me.Label27.BackColor = System.Drawing.Color.Transparent
        me.Label27.ForeColor = System.Drawing.Color.White
        me.Label27.Location = new System.Drawing.Point(160, 127)
        me.Label27.Name = "Label27"
        me.Label27.Size = new System.Drawing.Size(93, 24)
        me.Label27.TabIndex = 369
        me.Label27.Text = "出貨優先"
        me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'G2D
        '
        me.G2D.DataPropertyName = "G2D"
        me.G2D.HeaderText = "G2D"
        me.G2D.Name = "G2D"
        me.G2D.ReadOnly = true
        '
        'G2Image
        '
        me.G2Image.DataPropertyName = "G2Image"
        me.G2Image.HeaderText = "G2Image"
        me.G2Image.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
        me.G2Image.Name = "G2Image"
        me.G2Image.ReadOnly = true
        '
        'TxtC50
        '
        me.TxtC50.Location = new System.Drawing.Point(260, 58)
        me.TxtC50.Name = "TxtC50"
        me.TxtC50.Size = new System.Drawing.Size(140, 22)
        me.TxtC50.TabIndex = 323
        '
        'Label24
        '
        me.Label24.BackColor = System.Drawing.Color.Transparent
        me.Label24.ForeColor = System.Drawing.Color.White
        me.Label24.Location = new System.Drawing.Point(112, 58)
        me.Label24.Name = "Label24"
        me.Label24.Size = new System.Drawing.Size(143, 24)
        me.Label24.TabIndex = 368
        me.Label24.Text = "訂購人行動電話"
        me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC51
        '
        me.TxtC51.Location = new System.Drawing.Point(523, 58)
        me.TxtC51.Name = "TxtC51"
        me.TxtC51.Size = new System.Drawing.Size(140, 22)
        me.TxtC51.TabIndex = 324
        '
        'Label25
        '
        me.Label25.BackColor = System.Drawing.Color.Transparent
        me.Label25.ForeColor = System.Drawing.Color.White
        me.Label25.Location = new System.Drawing.Point(412, 58)
        me.Label25.Name = "Label25"
        me.Label25.Size = new System.Drawing.Size(110, 24)
        me.Label25.TabIndex = 367
        me.Label25.Text = "訂購人電話"
        me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC24
        '
        me.TxtC24.Location = new System.Drawing.Point(349, 346)
        me.TxtC24.Name = "TxtC24"
        me.TxtC24.Size = new System.Drawing.Size(140, 22)
        me.TxtC24.TabIndex = 354
        me.TxtC24.TabStop = false
        me.TxtC24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        me.TxtC24.Visible = false
        '
        'TxtA01
        '
        me.TxtA01.Location = new System.Drawing.Point(-79, 10)
        me.TxtA01.Name = "TxtA01"
        me.TxtA01.Size = new System.Drawing.Size(140, 22)
        me.TxtA01.TabIndex = 317
        '
        'TxtC04L1
        '
        me.TxtC04L1.AutoSize = true
        me.TxtC04L1.BackColor = System.Drawing.Color.Transparent
        me.TxtC04L1.LinkColor = System.Drawing.Color.Navy
        me.TxtC04L1.Location = new System.Drawing.Point(69, 34)
        me.TxtC04L1.Name = "TxtC04L1"
        me.TxtC04L1.Size = new System.Drawing.Size(40, 16)
        me.TxtC04L1.TabIndex = 356
        me.TxtC04L1.TabStop = true
        me.TxtC04L1.Text = "查看"
        '
        'TxtC03
        '
        me.TxtC03.Location = new System.Drawing.Point(-79, 153)
        me.TxtC03.Multiline = true
        me.TxtC03.Name = "TxtC03"
        me.TxtC03.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        me.TxtC03.Size = new System.Drawing.Size(284, 55)
        me.TxtC03.TabIndex = 332
        '
        'Label18
        '
        me.Label18.BackColor = System.Drawing.Color.Transparent
        me.Label18.ForeColor = System.Drawing.Color.White
        me.Label18.Location = new System.Drawing.Point(-177, 129)
        me.Label18.Name = "Label18"
        me.Label18.Size = new System.Drawing.Size(93, 24)
        me.Label18.TabIndex = 351
        me.Label18.Text = "服務員"
        me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label31
        '
        me.Label31.BackColor = System.Drawing.Color.Transparent
        me.Label31.ForeColor = System.Drawing.Color.White
        me.Label31.Location = new System.Drawing.Point(257, 318)
        me.Label31.Name = "Label31"
        me.Label31.Size = new System.Drawing.Size(93, 22)
        me.Label31.TabIndex = 338
        me.Label31.Text = "儲值抵扣"
        me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        me.Label31.Visible = false
        '
        'txtPhoto
        '
        me.txtPhoto.Location = new System.Drawing.Point(47, 406)
        me.txtPhoto.Name = "txtPhoto"
        me.txtPhoto.Size = new System.Drawing.Size(471, 22)
        me.txtPhoto.TabIndex = 358
        me.txtPhoto.TabStop = false
        me.txtPhoto.Visible = false
        '
        'TxtC25
        '
        me.TxtC25.Location = new System.Drawing.Point(349, 318)
        me.TxtC25.Name = "TxtC25"
        me.TxtC25.Size = new System.Drawing.Size(88, 22)
        me.TxtC25.TabIndex = 339
        me.TxtC25.TabStop = false
        me.TxtC25.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        me.TxtC25.Visible = false
        '
        'Label32
        '
        me.Label32.BackColor = System.Drawing.Color.Transparent
        me.Label32.ForeColor = System.Drawing.Color.White
        me.Label32.Location = new System.Drawing.Point(257, 270)
        me.Label32.Name = "Label32"
        me.Label32.Size = new System.Drawing.Size(93, 22)
        me.Label32.TabIndex = 340
        me.Label32.Text = "儲值存入"
        me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        me.Label32.Visible = false
        '
        'TxtC04L
        '
        me.TxtC04L.AutoSize = true
        me.TxtC04L.BackColor = System.Drawing.Color.Transparent
        me.TxtC04L.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.TxtC04L.ForeColor = System.Drawing.Color.Navy
        me.TxtC04L.Location = new System.Drawing.Point(69, 34)
        me.TxtC04L.Name = "TxtC04L"
        me.TxtC04L.Size = new System.Drawing.Size(105, 16)
        me.TxtC04L.TabIndex = 357
        me.TxtC04L.Text = "儲值：1234567"
        me.TxtC04L.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC26
        '
        me.TxtC26.Location = new System.Drawing.Point(349, 269)
        me.TxtC26.Name = "TxtC26"
        me.TxtC26.Size = new System.Drawing.Size(88, 22)
        me.TxtC26.TabIndex = 341
        me.TxtC26.TabStop = false
        me.TxtC26.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        me.TxtC26.Visible = false
        '
        'TxtC04Card
        '
        me.TxtC04Card.Font = new System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.TxtC04Card.Location = new System.Drawing.Point(523, 10)
        me.TxtC04Card.Name = "TxtC04Card"
        me.TxtC04Card.Size = new System.Drawing.Size(200, 29)
        me.TxtC04Card.TabIndex = 320
        '
        'Label8
        '
        me.Label8.BackColor = System.Drawing.Color.Transparent
        me.Label8.ForeColor = System.Drawing.Color.White
        me.Label8.Location = new System.Drawing.Point(202, 10)
        me.Label8.Name = "Label8"
        me.Label8.Size = new System.Drawing.Size(51, 22)
        me.Label8.TabIndex = 352
        me.Label8.Text = "日期"
        me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC59
        '
        me.TxtC59.Location = new System.Drawing.Point(359, 278)
        me.TxtC59.Name = "TxtC59"
        me.TxtC59.Size = new System.Drawing.Size(62, 22)
        me.TxtC59.TabIndex = 912
        me.TxtC59.Visible = false
        '
        'lbl_B39
        '
        me.lbl_B39.AutoSize = true
        me.lbl_B39.BackColor = System.Drawing.Color.Transparent
        me.lbl_B39.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136,Byte))
        me.lbl_B39.Location = new System.Drawing.Point(223, 232)
        me.lbl_B39.Name = "lbl_B39"
        me.lbl_B39.Size = new System.Drawing.Size(119, 23)
        me.lbl_B39.TabIndex = 359
        me.lbl_B39.Text = "01234--56789--"
        me.lbl_B39.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        me.lbl_B39.UseCompatibleTextRendering = true
        me.lbl_B39.Visible = false
        '
        'GroupBox3
        '
        me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        me.GroupBox3.Controls.Add(me.txtC46)
        me.GroupBox3.Controls.Add(me.txtC46P)
        me.GroupBox3.Controls.Add(me.Label29)
        me.GroupBox3.Controls.Add(me.Label20)
        me.GroupBox3.Controls.Add(me.Label19)
        me.GroupBox3.Controls.Add(me.Txttax3)
        me.GroupBox3.Controls.Add(me.TxtC36)
        me.GroupBox3.Controls.Add(me.Label16)
        me.GroupBox3.Controls.Add(me.Labeltax3)
        me.GroupBox3.Controls.Add(me.TxtC35)
        me.GroupBox3.Controls.Add(me.Txttax2)
        me.GroupBox3.Controls.Add(me.Txttax1)
        me.GroupBox3.Controls.Add(me.Label10)
        me.GroupBox3.Controls.Add(me.TxtC15)
        me.GroupBox3.Controls.Add(me.Labeltax2)
        me.GroupBox3.Controls.Add(me.Labeltax1)
        me.GroupBox3.Controls.Add(me.Label14)
        me.GroupBox3.Controls.Add(me.Label15)
        me.GroupBox3.Controls.Add(me.TxtC10)
        me.GroupBox3.Controls.Add(me.TxtC11)
        me.GroupBox3.ForeColor = System.Drawing.Color.Black
        me.GroupBox3.Location = new System.Drawing.Point(532, 237)
        me.GroupBox3.Name = "GroupBox3"
        me.GroupBox3.Size = new System.Drawing.Size(197, 272)
        me.GroupBox3.TabIndex = 337
        me.GroupBox3.TabStop = false
        '
        'txtC46
        '
        me.txtC46.Location = new System.Drawing.Point(92, 139)
        me.txtC46.Name = "txtC46"
        me.txtC46.Size = new System.Drawing.Size(88, 22)
        me.txtC46.TabIndex = 100
        me.txtC46.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtC46P
        '
        me.txtC46P.Location = new System.Drawing.Point(92, 165)
        me.txtC46P.Name = "txtC46P"
        me.txtC46P.Size = new System.Drawing.Size(88, 22)
        me.txtC46P.TabIndex = 213
        me.txtC46P.TabStop = false
        me.txtC46P.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label29
        '
        me.Label29.BackColor = System.Drawing.Color.Transparent
        me.Label29.ForeColor = System.Drawing.Color.White
        me.Label29.Location = new System.Drawing.Point(0, 165)
        me.Label29.Name = "Label29"
        me.Label29.Size = new System.Drawing.Size(93, 22)
        me.Label29.TabIndex = 212
        me.Label29.Text = "尚需支付"
        me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        me.Label20.BackColor = System.Drawing.Color.Transparent
        me.Label20.ForeColor = System.Drawing.Color.White
        me.Label20.Location = new System.Drawing.Point(0, 141)
        me.Label20.Name = "Label20"
        me.Label20.Size = new System.Drawing.Size(93, 22)
        me.Label20.TabIndex = 210
        me.Label20.Text = "訂金"
        me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        me.Label19.BackColor = System.Drawing.Color.Transparent
        me.Label19.ForeColor = System.Drawing.Color.White
        me.Label19.Location = new System.Drawing.Point(0, 15)
        me.Label19.Name = "Label19"
        me.Label19.Size = new System.Drawing.Size(93, 22)
        me.Label19.TabIndex = 208
        me.Label19.Text = "運費收入"
        me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Txttax3
        '
        me.Txttax3.Location = new System.Drawing.Point(92, 242)
        me.Txttax3.Name = "Txttax3"
        me.Txttax3.Size = new System.Drawing.Size(88, 22)
        me.Txttax3.TabIndex = 205
        me.Txttax3.TabStop = false
        me.Txttax3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtC36
        '
        me.TxtC36.Location = new System.Drawing.Point(92, 15)
        me.TxtC36.Name = "TxtC36"
        me.TxtC36.Size = new System.Drawing.Size(88, 22)
        me.TxtC36.TabIndex = 90
        me.TxtC36.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        me.Label16.BackColor = System.Drawing.Color.Transparent
        me.Label16.ForeColor = System.Drawing.Color.White
        me.Label16.Location = new System.Drawing.Point(0, 39)
        me.Label16.Name = "Label16"
        me.Label16.Size = new System.Drawing.Size(93, 22)
        me.Label16.TabIndex = 206
        me.Label16.Text = "+其他費用"
        me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Labeltax3
        '
        me.Labeltax3.BackColor = System.Drawing.Color.Transparent
        me.Labeltax3.ForeColor = System.Drawing.Color.White
        me.Labeltax3.Location = new System.Drawing.Point(0, 240)
        me.Labeltax3.Name = "Labeltax3"
        me.Labeltax3.Size = new System.Drawing.Size(93, 22)
        me.Labeltax3.TabIndex = 204
        me.Labeltax3.Text = "含稅總計"
        me.Labeltax3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC35
        '
        me.TxtC35.Location = new System.Drawing.Point(92, 39)
        me.TxtC35.Name = "TxtC35"
        me.TxtC35.Size = new System.Drawing.Size(88, 22)
        me.TxtC35.TabIndex = 95
        me.TxtC35.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txttax2
        '
        me.Txttax2.Location = new System.Drawing.Point(92, 218)
        me.Txttax2.Name = "Txttax2"
        me.Txttax2.Size = new System.Drawing.Size(88, 22)
        me.Txttax2.TabIndex = 203
        me.Txttax2.TabStop = false
        me.Txttax2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Txttax1
        '
        me.Txttax1.Location = new System.Drawing.Point(92, 193)
        me.Txttax1.Name = "Txttax1"
        me.Txttax1.Size = new System.Drawing.Size(88, 22)
        me.Txttax1.TabIndex = 202
        me.Txttax1.TabStop = false
        me.Txttax1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        me.Label10.BackColor = System.Drawing.Color.Transparent
        me.Label10.ForeColor = System.Drawing.Color.White
        me.Label10.Location = new System.Drawing.Point(0, 113)
        me.Label10.Name = "Label10"
        me.Label10.Size = new System.Drawing.Size(93, 22)
        me.Label10.TabIndex = 192
        me.Label10.Text = "=總計"
        me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC15
        '
        me.TxtC15.Location = new System.Drawing.Point(92, 113)
        me.TxtC15.Name = "TxtC15"
        me.TxtC15.Size = new System.Drawing.Size(88, 22)
        me.TxtC15.TabIndex = 193
        me.TxtC15.TabStop = false
        me.TxtC15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Labeltax2
        '
        me.Labeltax2.BackColor = System.Drawing.Color.Transparent
        me.Labeltax2.ForeColor = System.Drawing.Color.White
        me.Labeltax2.Location = new System.Drawing.Point(0, 217)
        me.Labeltax2.Name = "Labeltax2"
        me.Labeltax2.Size = new System.Drawing.Size(93, 22)
        me.Labeltax2.TabIndex = 201
        me.Labeltax2.Text = "稅額"
        me.Labeltax2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Labeltax1
        '
        me.Labeltax1.BackColor = System.Drawing.Color.Transparent
        me.Labeltax1.ForeColor = System.Drawing.Color.White
        me.Labeltax1.Location = new System.Drawing.Point(0, 193)
        me.Labeltax1.Name = "Labeltax1"
        me.Labeltax1.Size = new System.Drawing.Size(93, 22)
        me.Labeltax1.TabIndex = 200
        me.Labeltax1.Text = "未稅額"
        me.Labeltax1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        me.Label14.BackColor = System.Drawing.Color.Transparent
        me.Label14.ForeColor = System.Drawing.Color.White
        me.Label14.Location = new System.Drawing.Point(0, 64)
        me.Label14.Name = "Label14"
        me.Label14.Size = new System.Drawing.Size(93, 22)
        me.Label14.TabIndex = 190
        me.Label14.Text = "+服務小計"
        me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        me.Label15.BackColor = System.Drawing.Color.Transparent
        me.Label15.ForeColor = System.Drawing.Color.White
        me.Label15.Location = new System.Drawing.Point(0, 89)
        me.Label15.Name = "Label15"
        me.Label15.Size = new System.Drawing.Size(93, 22)
        me.Label15.TabIndex = 188
        me.Label15.Text = "+商品小計"
        me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC10
        '
        me.TxtC10.Location = new System.Drawing.Point(92, 89)
        me.TxtC10.Name = "TxtC10"
        me.TxtC10.Size = new System.Drawing.Size(88, 22)
        me.TxtC10.TabIndex = 189
        me.TxtC10.TabStop = false
        me.TxtC10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TxtC11
        '
        me.TxtC11.Location = new System.Drawing.Point(92, 64)
        me.TxtC11.Name = "TxtC11"
        me.TxtC11.Size = new System.Drawing.Size(88, 22)
        me.TxtC11.TabIndex = 191
        me.TxtC11.TabStop = false
        me.TxtC11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPS
        '
        me.txtPS.BackColor = System.Drawing.SystemColors.Window
        me.txtPS.Location = new System.Drawing.Point(290, 153)
        me.txtPS.Multiline = true
        me.txtPS.Name = "txtPS"
        me.txtPS.ReadOnly = true
        me.txtPS.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        me.txtPS.Size = new System.Drawing.Size(301, 55)
        me.txtPS.TabIndex = 333
        '
        'List2
        '
        me.List2.FormattingEnabled = true
        me.List2.HorizontalScrollbar = true
        me.List2.ItemHeight = 16
        me.List2.Location = new System.Drawing.Point(6, 149)
        me.List2.Name = "List2"
        me.List2.ScrollAlwaysVisible = true
        me.List2.Size = new System.Drawing.Size(789, 68)
        me.List2.TabIndex = 401
        '
        'LabC63
        '
        me.LabC63.BackColor = System.Drawing.Color.Transparent
        me.LabC63.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.LabC63.ForeColor = System.Drawing.Color.Black
        me.LabC63.Location = new System.Drawing.Point(494, 12)
        me.LabC63.Name = "LabC63"
        me.LabC63.Size = new System.Drawing.Size(40, 24)
        me.LabC63.TabIndex = 911
        me.LabC63.Text = "據點"
        me.LabC63.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkLabel3
        '
        me.LinkLabel3.BackColor = System.Drawing.Color.Transparent
        me.LinkLabel3.LinkColor = System.Drawing.Color.DarkRed
        me.LinkLabel3.Location = new System.Drawing.Point(417, 94)
        me.LinkLabel3.Name = "LinkLabel3"
        me.LinkLabel3.Size = new System.Drawing.Size(85, 19)
        me.LinkLabel3.TabIndex = 400
        me.LinkLabel3.TabStop = true
        me.LinkLabel3.Text = "匯入方式"
        me.LinkLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboC122
        '
        me.ComboC122.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        me.ComboC122.FormattingEnabled = true
        me.ComboC122.Location = new System.Drawing.Point(508, 89)
        me.ComboC122.Name = "ComboC122"
        me.ComboC122.Size = new System.Drawing.Size(287, 24)
        me.ComboC122.TabIndex = 399
        '
        'CheckOPEN
        '
        me.CheckOPEN.BackColor = System.Drawing.Color.Transparent
        me.CheckOPEN.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.CheckOPEN.ForeColor = System.Drawing.Color.Black
        me.CheckOPEN.Location = new System.Drawing.Point(800, 173)
        me.CheckOPEN.Name = "CheckOPEN"
        me.CheckOPEN.Size = new System.Drawing.Size(82, 42)
        me.CheckOPEN.TabIndex = 379
        me.CheckOPEN.TabStop = false
        me.CheckOPEN.Text = "匯入後開啟"
        me.CheckOPEN.UseVisualStyleBackColor = false
        '
        'btnIn
        '
        me.btnIn.BackgroundImage = My.Resources.Resources.black_icon
        me.btnIn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        me.btnIn.FlatAppearance.BorderSize = 0
        me.btnIn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        me.btnIn.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.btnIn.ForeColor = System.Drawing.Color.Black
        me.btnIn.Location = new System.Drawing.Point(886, 172)
        me.btnIn.Name = "btnIn"
        me.btnIn.Size = new System.Drawing.Size(108, 43)
        me.btnIn.TabIndex = 352
        me.btnIn.Text = "匯入"
        me.btnIn.UseVisualStyleBackColor = true
        '
        'Label1
        '
        me.Label1.BackColor = System.Drawing.Color.Transparent
        me.Label1.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.Label1.ForeColor = System.Drawing.Color.Black
        me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        me.Label1.Location = new System.Drawing.Point(212, 92)
        me.Label1.Name = "Label1"
        me.Label1.Size = new System.Drawing.Size(90, 19)
        me.Label1.TabIndex = 381
        me.Label1.Text = "錯誤筆數"
        me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        me.Label3.BackColor = System.Drawing.Color.Transparent
        me.Label3.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.Label3.ForeColor = System.Drawing.Color.Black
        me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        me.Label3.Location = new System.Drawing.Point(9, 92)
        me.Label3.Name = "Label3"
        me.Label3.Size = new System.Drawing.Size(94, 19)
        me.Label3.TabIndex = 380
        me.Label3.Text = "正確筆數 "
        me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblErr
        '
        me.lblErr.BackColor = System.Drawing.Color.Transparent
        me.lblErr.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.lblErr.ForeColor = System.Drawing.Color.Black
        me.lblErr.Location = new System.Drawing.Point(312, 93)
        me.lblErr.Name = "lblErr"
        me.lblErr.Size = new System.Drawing.Size(99, 18)
        me.lblErr.TabIndex = 383
        me.lblErr.Text = "0"
        me.lblErr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRt
        '
        me.lblRt.BackColor = System.Drawing.Color.Transparent
        me.lblRt.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.lblRt.ForeColor = System.Drawing.Color.Black
        me.lblRt.Location = new System.Drawing.Point(115, 93)
        me.lblRt.Name = "lblRt"
        me.lblRt.Size = new System.Drawing.Size(85, 18)
        me.lblRt.TabIndex = 382
        me.lblRt.Text = "0"
        me.lblRt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnClose
        '
        me.btnClose.BackgroundImage = My.Resources.Resources.gray_icon
        me.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        me.btnClose.FlatAppearance.BorderSize = 0
        me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        me.btnClose.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.btnClose.ForeColor = System.Drawing.Color.Black
        me.btnClose.Location = new System.Drawing.Point(916, 3)
        me.btnClose.Name = "btnClose"
        me.btnClose.Size = new System.Drawing.Size(93, 49)
        me.btnClose.TabIndex = 904
        me.btnClose.Text = "關閉"
        me.btnClose.UseVisualStyleBackColor = true
        '
        'OpenFileDialog1
        '
        me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lblFile
        '
        me.lblFile.BackColor = System.Drawing.Color.Transparent
        me.lblFile.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.lblFile.ForeColor = System.Drawing.Color.Black
        me.lblFile.Location = new System.Drawing.Point(111, 29)
        me.lblFile.Name = "lblFile"
        me.lblFile.Size = new System.Drawing.Size(661, 24)
        me.lblFile.TabIndex = 365
        me.lblFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOpen
        '
        me.btnOpen.BackgroundImage = My.Resources.Resources.black_icon
        me.btnOpen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        me.btnOpen.FlatAppearance.BorderSize = 0
        me.btnOpen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        me.btnOpen.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.btnOpen.ForeColor = System.Drawing.Color.Black
        me.btnOpen.Location = new System.Drawing.Point(886, 16)
        me.btnOpen.Name = "btnOpen"
        me.btnOpen.Size = new System.Drawing.Size(108, 43)
        me.btnOpen.TabIndex = 364
        me.btnOpen.Text = "開啟"
        me.btnOpen.UseVisualStyleBackColor = true
        '
        'GroupBox1
        '
        me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        me.GroupBox1.Controls.Add(me.LabDownspp)
        me.GroupBox1.Controls.Add(me.ComboDownSpp)
        me.GroupBox1.Controls.Add(me.ComboAPIDWHID)
        me.GroupBox1.Controls.Add(me.ComboAPID)
        me.GroupBox1.Controls.Add(me.LabAPID)
        me.GroupBox1.Controls.Add(me.LabelCUS)
        me.GroupBox1.Controls.Add(me.LabC)
        me.GroupBox1.Controls.Add(me.TxtC)
        me.GroupBox1.Controls.Add(me.Label46)
        me.GroupBox1.Controls.Add(me.ComboCUS)
        me.GroupBox1.Controls.Add(me.LabDown)
        me.GroupBox1.Controls.Add(me.ComboDown)
        me.GroupBox1.Controls.Add(me.CheckBox4)
        me.GroupBox1.Controls.Add(me.List2)
        me.GroupBox1.Controls.Add(me.LinkLabel3)
        me.GroupBox1.Controls.Add(me.ComboC122)
        me.GroupBox1.Controls.Add(me.CheckOPEN)
        me.GroupBox1.Controls.Add(me.Label1)
        me.GroupBox1.Controls.Add(me.Label3)
        me.GroupBox1.Controls.Add(me.lblErr)
        me.GroupBox1.Controls.Add(me.lblRt)
        me.GroupBox1.Controls.Add(me.lblCount)
        me.GroupBox1.Controls.Add(me.Label40)
        me.GroupBox1.Controls.Add(me.Label41)
        me.GroupBox1.Controls.Add(me.lblFile)
        me.GroupBox1.Controls.Add(me.Label9)
        me.GroupBox1.Controls.Add(me.btnOpen)
        me.GroupBox1.Controls.Add(me.btnIn)
        me.GroupBox1.Controls.Add(me.btnAgain)
        me.GroupBox1.Location = new System.Drawing.Point(7, 42)
        me.GroupBox1.Name = "GroupBox1"
        me.GroupBox1.Size = new System.Drawing.Size(1000, 221)
        me.GroupBox1.TabIndex = 907
        me.GroupBox1.TabStop = false
        me.GroupBox1.Text = "第一步【匯入檔案】請使用EXCEL格式匯入"
        '
        'ComboAPIDWHID
        '
        me.ComboAPIDWHID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        me.ComboAPIDWHID.FormattingEnabled = true
        me.ComboAPIDWHID.Location = new System.Drawing.Point(508, 145)
        me.ComboAPIDWHID.Name = "ComboAPIDWHID"
        me.ComboAPIDWHID.Size = new System.Drawing.Size(166, 24)
        me.ComboAPIDWHID.TabIndex = 975
        me.ComboAPIDWHID.Visible = false
        '
        'ComboAPID
        '
        me.ComboAPID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        me.ComboAPID.FormattingEnabled = true
        me.ComboAPID.Location = new System.Drawing.Point(508, 118)
        me.ComboAPID.Name = "ComboAPID"
        me.ComboAPID.Size = new System.Drawing.Size(166, 24)
        me.ComboAPID.TabIndex = 967
        '
        'LabAPID
        '
        me.LabAPID.BackColor = System.Drawing.Color.Transparent
        me.LabAPID.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.LabAPID.ForeColor = System.Drawing.Color.Black
        me.LabAPID.Location = new System.Drawing.Point(421, 118)
        me.LabAPID.Name = "LabAPID"
        me.LabAPID.Size = new System.Drawing.Size(81, 24)
        me.LabAPID.TabIndex = 968
        me.LabAPID.Text = "蝦皮商店"
        me.LabAPID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelCUS
        '
        me.LabelCUS.BackColor = System.Drawing.Color.Transparent
        me.LabelCUS.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.LabelCUS.ForeColor = System.Drawing.Color.Black
        me.LabelCUS.Location = new System.Drawing.Point(800, 118)
        me.LabelCUS.Name = "LabelCUS"
        me.LabelCUS.Size = new System.Drawing.Size(82, 24)
        me.LabelCUS.TabIndex = 966
        me.LabelCUS.Text = "顧客"
        me.LabelCUS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        me.LabelCUS.Visible = false
        '
        'LabC
        '
        me.LabC.BackColor = System.Drawing.Color.Transparent
        me.LabC.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.LabC.ForeColor = System.Drawing.Color.MediumBlue
        me.LabC.Location = new System.Drawing.Point(800, 145)
        me.LabC.Name = "LabC"
        me.LabC.Size = new System.Drawing.Size(195, 24)
        me.LabC.TabIndex = 964
        me.LabC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC
        '
        me.TxtC.Location = new System.Drawing.Point(886, 120)
        me.TxtC.Name = "TxtC"
        me.TxtC.Size = new System.Drawing.Size(108, 22)
        me.TxtC.TabIndex = 965
        me.TxtC.Visible = false
        '
        'Label46
        '
        me.Label46.BackColor = System.Drawing.Color.Transparent
        me.Label46.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.Label46.ForeColor = System.Drawing.Color.Black
        me.Label46.Location = new System.Drawing.Point(800, 61)
        me.Label46.Name = "Label46"
        me.Label46.Size = new System.Drawing.Size(131, 24)
        me.Label46.TabIndex = 963
        me.Label46.Text = "顧客資料處理"
        me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboCUS
        '
        me.ComboCUS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        me.ComboCUS.FormattingEnabled = true
        me.ComboCUS.Location = new System.Drawing.Point(800, 90)
        me.ComboCUS.Name = "ComboCUS"
        me.ComboCUS.Size = new System.Drawing.Size(195, 24)
        me.ComboCUS.TabIndex = 962
        '
        'LabDown
        '
        me.LabDown.BackColor = System.Drawing.Color.Transparent
        me.LabDown.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.LabDown.ForeColor = System.Drawing.Color.Black
        me.LabDown.Location = new System.Drawing.Point(369, 64)
        me.LabDown.Name = "LabDown"
        me.LabDown.Size = new System.Drawing.Size(133, 19)
        me.LabDown.TabIndex = 958
        me.LabDown.Text = "折扣"
        me.LabDown.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        me.LabDown.Visible = false
        '
        'ComboDown
        '
        me.ComboDown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        me.ComboDown.FormattingEnabled = true
        me.ComboDown.Location = new System.Drawing.Point(508, 61)
        me.ComboDown.Name = "ComboDown"
        me.ComboDown.Size = new System.Drawing.Size(287, 24)
        me.ComboDown.TabIndex = 957
        me.ComboDown.Visible = false
        '
        'CheckBox4
        '
        me.CheckBox4.BackColor = System.Drawing.Color.Transparent
        me.CheckBox4.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.CheckBox4.ForeColor = System.Drawing.Color.Black
        me.CheckBox4.Location = new System.Drawing.Point(787, 30)
        me.CheckBox4.Name = "CheckBox4"
        me.CheckBox4.Size = new System.Drawing.Size(95, 20)
        me.CheckBox4.TabIndex = 402
        me.CheckBox4.TabStop = false
        me.CheckBox4.Text = "自訂格式"
        me.CheckBox4.UseVisualStyleBackColor = false
        '
        'lblCount
        '
        me.lblCount.BackColor = System.Drawing.Color.Transparent
        me.lblCount.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.lblCount.ForeColor = System.Drawing.Color.Black
        me.lblCount.Location = new System.Drawing.Point(92, 57)
        me.lblCount.Name = "lblCount"
        me.lblCount.Size = new System.Drawing.Size(93, 24)
        me.lblCount.TabIndex = 379
        me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label40
        '
        me.Label40.BackColor = System.Drawing.Color.Transparent
        me.Label40.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.Label40.ForeColor = System.Drawing.Color.Black
        me.Label40.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        me.Label40.Location = new System.Drawing.Point(201, 60)
        me.Label40.Name = "Label40"
        me.Label40.Size = new System.Drawing.Size(28, 18)
        me.Label40.TabIndex = 378
        me.Label40.Text = "列"
        me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label41
        '
        me.Label41.BackColor = System.Drawing.Color.Transparent
        me.Label41.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.Label41.ForeColor = System.Drawing.Color.Black
        me.Label41.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        me.Label41.Location = new System.Drawing.Point(13, 60)
        me.Label41.Name = "Label41"
        me.Label41.Size = new System.Drawing.Size(65, 18)
        me.Label41.TabIndex = 376
        me.Label41.Text = "已檢查"
        me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAgain
        '
        me.btnAgain.BackgroundImage = My.Resources.Resources.black_icon
        me.btnAgain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        me.btnAgain.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        me.btnAgain.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.btnAgain.ForeColor = System.Drawing.Color.White
        me.btnAgain.Location = new System.Drawing.Point(887, 172)
        me.btnAgain.Name = "btnAgain"
        me.btnAgain.Size = new System.Drawing.Size(108, 43)
        me.btnAgain.TabIndex = 370
        me.btnAgain.Text = "重新匯入"
        me.btnAgain.UseVisualStyleBackColor = true
        '
        'CheckBox3
        '
        me.CheckBox3.BackColor = System.Drawing.Color.Transparent
        me.CheckBox3.Checked = true
        me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        me.CheckBox3.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.CheckBox3.ForeColor = System.Drawing.Color.Black
        me.CheckBox3.Location = new System.Drawing.Point(1088, 322)
        me.CheckBox3.Name = "CheckBox3"
        me.CheckBox3.Size = new System.Drawing.Size(183, 20)
        me.CheckBox3.TabIndex = 404
        me.CheckBox3.TabStop = false
        me.CheckBox3.Text = "【重複銷單】提示"
        me.CheckBox3.UseVisualStyleBackColor = false
        me.CheckBox3.Visible = false
        '
        'CheckBox2
        '
        me.CheckBox2.BackColor = System.Drawing.Color.Transparent
        me.CheckBox2.Checked = true
        me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        me.CheckBox2.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.CheckBox2.ForeColor = System.Drawing.Color.Black
        me.CheckBox2.Location = new System.Drawing.Point(1088, 298)
        me.CheckBox2.Name = "CheckBox2"
        me.CheckBox2.Size = new System.Drawing.Size(183, 20)
        me.CheckBox2.TabIndex = 403
        me.CheckBox2.TabStop = false
        me.CheckBox2.Text = "【重複報價單】提示"
        me.CheckBox2.UseVisualStyleBackColor = false
        me.CheckBox2.Visible = false
        '
        'CheckBox1
        '
        me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        me.CheckBox1.Checked = true
        me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        me.CheckBox1.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.CheckBox1.ForeColor = System.Drawing.Color.Black
        me.CheckBox1.Location = new System.Drawing.Point(1088, 272)
        me.CheckBox1.Name = "CheckBox1"
        me.CheckBox1.Size = new System.Drawing.Size(190, 20)
        me.CheckBox1.TabIndex = 402
        me.CheckBox1.TabStop = false
        me.CheckBox1.Text = "【重複訂單】提示"
        me.CheckBox1.UseVisualStyleBackColor = false
        me.CheckBox1.Visible = false
        '
        'Panel1
        '
        me.Panel1.Controls.Add(me.TxtC87)
        me.Panel1.Controls.Add(me.TxtC77)
        me.Panel1.Controls.Add(me.TxtC89)
        me.Panel1.Controls.Add(me.txtC70)
        me.Panel1.Controls.Add(me.TxtC86)
        me.Panel1.Controls.Add(me.TxtC56)
        me.Panel1.Controls.Add(me.txtC73)
        me.Panel1.Controls.Add(me.txtC72)
        me.Panel1.Controls.Add(me.TxtC55)
        me.Panel1.Controls.Add(me.Label30)
        me.Panel1.Controls.Add(me.TxtIn)
        me.Panel1.Controls.Add(me.lblLate)
        me.Panel1.Controls.Add(me.txtPS1)
        me.Panel1.Controls.Add(me.ComboC45)
        me.Panel1.Controls.Add(me.Label28)
        me.Panel1.Controls.Add(me.ComboC52)
        me.Panel1.Controls.Add(me.Label27)
        me.Panel1.Controls.Add(me.TxtC50)
        me.Panel1.Controls.Add(me.Label24)
        me.Panel1.Controls.Add(me.TxtC51)
        me.Panel1.Controls.Add(me.Label25)
        me.Panel1.Controls.Add(me.TxtC49)
        me.Panel1.Controls.Add(me.Label26)
        me.Panel1.Controls.Add(me.TxtC39)
        me.Panel1.Controls.Add(me.Label23)
        me.Panel1.Controls.Add(me.TxtC38)
        me.Panel1.Controls.Add(me.TxtC40)
        me.Panel1.Controls.Add(me.Label22)
        me.Panel1.Controls.Add(me.TxtC41)
        me.Panel1.Controls.Add(me.Label21)
        me.Panel1.Controls.Add(me.TxtC37)
        me.Panel1.Controls.Add(me.Label17)
        me.Panel1.Controls.Add(me.Label13)
        me.Panel1.Controls.Add(me.Label6)
        me.Panel1.Controls.Add(me.Label7)
        me.Panel1.Controls.Add(me.Label12)
        me.Panel1.Controls.Add(me.TxtC12)
        me.Panel1.Controls.Add(me.TxtC14)
        me.Panel1.Controls.Add(me.TxtC02)
        me.Panel1.Controls.Add(me.Label11)
        me.Panel1.Controls.Add(me.TxtC13)
        me.Panel1.Controls.Add(me.TxtC24)
        me.Panel1.Controls.Add(me.TxtA01)
        me.Panel1.Controls.Add(me.Label8)
        me.Panel1.Controls.Add(me.txtPS)
        me.Panel1.Controls.Add(me.lbl_B39)
        me.Panel1.Controls.Add(me.GroupBox3)
        me.Panel1.Controls.Add(me.TxtC04Card)
        me.Panel1.Controls.Add(me.TxtC04L1)
        me.Panel1.Controls.Add(me.TxtC03)
        me.Panel1.Controls.Add(me.Label18)
        me.Panel1.Controls.Add(me.Label31)
        me.Panel1.Controls.Add(me.txtPhoto)
        me.Panel1.Controls.Add(me.TxtC25)
        me.Panel1.Controls.Add(me.Label32)
        me.Panel1.Controls.Add(me.TxtC04L)
        me.Panel1.Controls.Add(me.TxtC26)
        me.Panel1.Controls.Add(me.Label33)
        me.Panel1.Controls.Add(me.TxtC01)
        me.Panel1.Controls.Add(me.ComboC05)
        me.Panel1.Controls.Add(me.ComboA02)
        me.Panel1.Controls.Add(me.Label34)
        me.Panel1.Controls.Add(me.Label35)
        me.Panel1.Controls.Add(me.TxtC04)
        me.Panel1.Controls.Add(me.Label36)
        me.Panel1.Controls.Add(me.TxtC05)
        me.Panel1.Location = new System.Drawing.Point(1312, 74)
        me.Panel1.Name = "Panel1"
        me.Panel1.Size = new System.Drawing.Size(814, 608)
        me.Panel1.TabIndex = 909
        me.Panel1.Visible = false
        '
        'TxtC87
        '
        me.TxtC87.Location = new System.Drawing.Point(47, 350)
        me.TxtC87.Name = "TxtC87"
        me.TxtC87.Size = new System.Drawing.Size(62, 22)
        me.TxtC87.TabIndex = 928
        me.TxtC87.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        me.TxtC87.Visible = false
        '
        'TxtC89
        '
        me.TxtC89.Location = new System.Drawing.Point(47, 320)
        me.TxtC89.Name = "TxtC89"
        me.TxtC89.Size = new System.Drawing.Size(62, 22)
        me.TxtC89.TabIndex = 927
        me.TxtC89.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        me.TxtC89.Visible = false
        '
        'TxtC86
        '
        me.TxtC86.Location = new System.Drawing.Point(47, 293)
        me.TxtC86.Name = "TxtC86"
        me.TxtC86.Size = new System.Drawing.Size(62, 22)
        me.TxtC86.TabIndex = 926
        me.TxtC86.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        me.TxtC86.Visible = false
        '
        'Label33
        '
        me.Label33.BackColor = System.Drawing.Color.Transparent
        me.Label33.ForeColor = System.Drawing.Color.White
        me.Label33.Location = new System.Drawing.Point(201, 153)
        me.Label33.Name = "Label33"
        me.Label33.Size = new System.Drawing.Size(93, 22)
        me.Label33.TabIndex = 360
        me.Label33.Text = "顧客備註"
        me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC01
        '
        me.TxtC01.Location = new System.Drawing.Point(260, 10)
        me.TxtC01.Name = "TxtC01"
        me.TxtC01.Size = new System.Drawing.Size(102, 22)
        me.TxtC01.TabIndex = 318
        '
        'ComboC05
        '
        me.ComboC05.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        me.ComboC05.FormattingEnabled = true
        me.ComboC05.Location = new System.Drawing.Point(-79, 129)
        me.ComboC05.Name = "ComboC05"
        me.ComboC05.Size = new System.Drawing.Size(140, 24)
        me.ComboC05.TabIndex = 331
        '
        'ComboA02
        '
        me.ComboA02.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        me.ComboA02.FormattingEnabled = true
        me.ComboA02.Location = new System.Drawing.Point(349, 374)
        me.ComboA02.Name = "ComboA02"
        me.ComboA02.Size = new System.Drawing.Size(140, 24)
        me.ComboA02.TabIndex = 350
        me.ComboA02.TabStop = false
        me.ComboA02.Visible = false
        '
        'Label34
        '
        me.Label34.BackColor = System.Drawing.Color.Transparent
        me.Label34.ForeColor = System.Drawing.Color.White
        me.Label34.Location = new System.Drawing.Point(-177, 34)
        me.Label34.Name = "Label34"
        me.Label34.Size = new System.Drawing.Size(93, 22)
        me.Label34.TabIndex = 349
        me.Label34.Text = "顧客代碼"
        me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label35
        '
        me.Label35.BackColor = System.Drawing.Color.Transparent
        me.Label35.ForeColor = System.Drawing.Color.White
        me.Label35.Location = new System.Drawing.Point(251, 374)
        me.Label35.Name = "Label35"
        me.Label35.Size = new System.Drawing.Size(93, 24)
        me.Label35.TabIndex = 348
        me.Label35.Text = "店點代號"
        me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        me.Label35.Visible = false
        '
        'TxtC04
        '
        me.TxtC04.Location = new System.Drawing.Point(-79, 34)
        me.TxtC04.Name = "TxtC04"
        me.TxtC04.Size = new System.Drawing.Size(140, 22)
        me.TxtC04.TabIndex = 321
        '
        'Label36
        '
        me.Label36.BackColor = System.Drawing.Color.Transparent
        me.Label36.ForeColor = System.Drawing.Color.White
        me.Label36.Location = new System.Drawing.Point(433, 10)
        me.Label36.Name = "Label36"
        me.Label36.Size = new System.Drawing.Size(89, 22)
        me.Label36.TabIndex = 361
        me.Label36.Text = "卡片條碼"
        me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC05
        '
        me.TxtC05.Location = new System.Drawing.Point(-79, 128)
        me.TxtC05.Name = "TxtC05"
        me.TxtC05.Size = new System.Drawing.Size(140, 22)
        me.TxtC05.TabIndex = 330
        me.TxtC05.TabStop = false
        '
        'LinkLabel2
        '
        me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        me.LinkLabel2.LinkColor = System.Drawing.Color.DarkRed
        me.LinkLabel2.Location = new System.Drawing.Point(7, 12)
        me.LinkLabel2.Name = "LinkLabel2"
        me.LinkLabel2.Size = new System.Drawing.Size(46, 19)
        me.LinkLabel2.TabIndex = 905
        me.LinkLabel2.TabStop = true
        me.LinkLabel2.Text = "網址"
        me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        me.Label5.BackColor = System.Drawing.Color.Transparent
        me.Label5.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.Label5.ForeColor = System.Drawing.Color.Black
        me.Label5.Location = new System.Drawing.Point(842, 170)
        me.Label5.Name = "Label5"
        me.Label5.Size = new System.Drawing.Size(152, 19)
        me.Label5.TabIndex = 374
        me.Label5.Text = " 總訂單金額 "
        me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        me.Label4.BackColor = System.Drawing.Color.Transparent
        me.Label4.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.Label4.ForeColor = System.Drawing.Color.Black
        me.Label4.Location = new System.Drawing.Point(842, 110)
        me.Label4.Name = "Label4"
        me.Label4.Size = new System.Drawing.Size(152, 19)
        me.Label4.TabIndex = 373
        me.Label4.Text = " 總商品數 "
        me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Labelorder
        '
        me.Labelorder.BackColor = System.Drawing.Color.Transparent
        me.Labelorder.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.Labelorder.ForeColor = System.Drawing.Color.Black
        me.Labelorder.Location = new System.Drawing.Point(842, 79)
        me.Labelorder.Name = "Labelorder"
        me.Labelorder.Size = new System.Drawing.Size(152, 19)
        me.Labelorder.TabIndex = 375
        me.Labelorder.Text = "0"
        me.Labelorder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        me.Label2.BackColor = System.Drawing.Color.Transparent
        me.Label2.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.Label2.ForeColor = System.Drawing.Color.Black
        me.Label2.Location = new System.Drawing.Point(842, 49)
        me.Label2.Name = "Label2"
        me.Label2.Size = new System.Drawing.Size(152, 19)
        me.Label2.TabIndex = 372
        me.Label2.Text = " 訂單筆數 "
        me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnAdd
        '
        me.btnAdd.BackgroundImage = My.Resources.Resources.blue_icon01
        me.btnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        me.btnAdd.FlatAppearance.BorderSize = 0
        me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        me.btnAdd.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.btnAdd.ForeColor = System.Drawing.Color.Black
        me.btnAdd.Location = new System.Drawing.Point(893, 222)
        me.btnAdd.Name = "btnAdd"
        me.btnAdd.Size = new System.Drawing.Size(102, 42)
        me.btnAdd.TabIndex = 371
        me.btnAdd.Text = "確定匯入"
        me.btnAdd.UseVisualStyleBackColor = true
        '
        'gvOrder
        '
        me.gvOrder.AllowUserToAddRows = false
        me.gvOrder.ColumnHeadersHeight = 42
        me.gvOrder.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DL, Me.編號, Me.明細, Me.訂購日期, Me.訂購人, Me.訂購人行動電話, Me.訂購人電話, Me.收件人, Me.收件人行動電話, Me.收件人電話, Me.郵遞區號, Me.收件地址, Me.服務員, Me.訂金, Me.運費, Me.折扣, Me.訂單備註, Me.物流商, Me.物流方式, Me.物流名稱, Me.統一編號, Me.發票抬頭, Me.顧客付款方式, Me.顧客付款方式名稱, Me.收件人EMail, Me.預計出貨日})
        me.gvOrder.Location = new System.Drawing.Point(2, 21)
        me.gvOrder.MultiSelect = false
        me.gvOrder.Name = "gvOrder"
        me.gvOrder.ReadOnly = true
        dataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle7.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        dataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        me.gvOrder.RowHeadersDefaultCellStyle = dataGridViewCellStyle7
        me.gvOrder.RowTemplate.Height = 24
        me.gvOrder.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        me.gvOrder.Size = new System.Drawing.Size(793, 246)
        me.gvOrder.TabIndex = 0
        '
        'DL
        '
        me.DL.DataPropertyName = "DL"
        me.DL.HeaderText = "DL"
        me.DL.Name = "DL"
        me.DL.ReadOnly = true
        me.DL.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        me.DL.Width = 30
        '
        '編號
        '
        me.編號.DataPropertyName = "編號"
        dataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.White
        me.編號.DefaultCellStyle = dataGridViewCellStyle8
        me.編號.HeaderText = "編號"
        me.編號.Name = "編號"
        me.編號.ReadOnly = true
        '
        '明細
        '
        me.明細.DataPropertyName = "明細"
        me.明細.HeaderText = "明細"
        me.明細.Name = "明細"
        me.明細.ReadOnly = true
        '
        '訂購日期
        '
        me.訂購日期.DataPropertyName = "訂購日期"
        me.訂購日期.HeaderText = "訂購日期"
        me.訂購日期.Name = "訂購日期"
        me.訂購日期.ReadOnly = true
        '
        '訂購人
        '
        me.訂購人.DataPropertyName = "訂購人"
        me.訂購人.HeaderText = "訂購人"
        me.訂購人.Name = "訂購人"
        me.訂購人.ReadOnly = true
        me.訂購人.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        me.訂購人.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        '訂購人行動電話
        '
        me.訂購人行動電話.DataPropertyName = "訂購人行動電話"
        me.訂購人行動電話.HeaderText = "訂購人行動電話"
        me.訂購人行動電話.Name = "訂購人行動電話"
        me.訂購人行動電話.ReadOnly = true
        '
        '訂購人電話
        '
        me.訂購人電話.DataPropertyName = "訂購人電話"
        me.訂購人電話.HeaderText = "訂購人電話"
        me.訂購人電話.Name = "訂購人電話"
        me.訂購人電話.ReadOnly = true
        '
        '收件人
        '
        me.收件人.DataPropertyName = "收件人"
        me.收件人.HeaderText = "收件人"
        me.收件人.Name = "收件人"
        me.收件人.ReadOnly = true
        '
        '收件人行動電話
        '
        me.收件人行動電話.DataPropertyName = "收件人行動電話"
        me.收件人行動電話.HeaderText = "收件人行動電話"
        me.收件人行動電話.Name = "收件人行動電話"
        me.收件人行動電話.ReadOnly = true
        '
        '收件人電話
        '
        me.收件人電話.DataPropertyName = "收件人電話"
        me.收件人電話.HeaderText = "收件人電話"
        me.收件人電話.Name = "收件人電話"
        me.收件人電話.ReadOnly = true
        '
        '郵遞區號
        '
        me.郵遞區號.DataPropertyName = "郵遞區號"
        me.郵遞區號.HeaderText = "郵遞區號"
        me.郵遞區號.Name = "郵遞區號"
        me.郵遞區號.ReadOnly = true
        '
        '收件地址
        '
        me.收件地址.DataPropertyName = "收件地址"
        me.收件地址.HeaderText = "收件地址"
        me.收件地址.Name = "收件地址"
        me.收件地址.ReadOnly = true
        '
        '服務員
        '
        me.服務員.DataPropertyName = "服務員"
        me.服務員.HeaderText = "服務員"
        me.服務員.Name = "服務員"
        me.服務員.ReadOnly = true
        '
        '訂金
        '
        me.訂金.DataPropertyName = "訂金"
        me.訂金.HeaderText = "訂金"
        me.訂金.Name = "訂金"
        me.訂金.ReadOnly = true
        '
        '運費
        '
        me.運費.DataPropertyName = "運費"
        me.運費.HeaderText = "運費"
        me.運費.Name = "運費"
        me.運費.ReadOnly = true
        '
        '折扣
        '
        me.折扣.DataPropertyName = "折扣"
        me.折扣.HeaderText = "折扣"
        me.折扣.Name = "折扣"
        me.折扣.ReadOnly = true
        '
        '訂單備註
        '
        me.訂單備註.DataPropertyName = "訂單備註"
        me.訂單備註.HeaderText = "訂單備註"
        me.訂單備註.Name = "訂單備註"
        me.訂單備註.ReadOnly = true
        '
        '物流商
        '
        me.物流商.DataPropertyName = "物流商"
        me.物流商.HeaderText = "物流商"
        me.物流商.Name = "物流商"
        me.物流商.ReadOnly = true
        '
        '物流方式
        '
        me.物流方式.DataPropertyName = "物流方式"
        me.物流方式.HeaderText = "物流方式"
        me.物流方式.Name = "物流方式"
        me.物流方式.ReadOnly = true
        '
        '物流名稱
        '
        me.物流名稱.DataPropertyName = "物流名稱"
        me.物流名稱.HeaderText = "物流名稱"
        me.物流名稱.Name = "物流名稱"
        me.物流名稱.ReadOnly = true
        me.物流名稱.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        me.物流名稱.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        '統一編號
        '
        me.統一編號.DataPropertyName = "統一編號"
        me.統一編號.HeaderText = "統一編號"
        me.統一編號.Name = "統一編號"
        me.統一編號.ReadOnly = true
        '
        '發票抬頭
        '
        me.發票抬頭.DataPropertyName = "發票抬頭"
        me.發票抬頭.HeaderText = "發票抬頭"
        me.發票抬頭.Name = "發票抬頭"
        me.發票抬頭.ReadOnly = true
        '
        '顧客付款方式
        '
        me.顧客付款方式.DataPropertyName = "顧客付款方式"
        me.顧客付款方式.HeaderText = "顧客付款方式"
        me.顧客付款方式.Name = "顧客付款方式"
        me.顧客付款方式.ReadOnly = true
        '
        '顧客付款方式名稱
        '
        me.顧客付款方式名稱.DataPropertyName = "顧客付款方式名稱"
        me.顧客付款方式名稱.HeaderText = "顧客付款方式名稱"
        me.顧客付款方式名稱.Name = "顧客付款方式名稱"
        me.顧客付款方式名稱.ReadOnly = true
        me.顧客付款方式名稱.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        me.顧客付款方式名稱.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        '收件人EMail
        '
        me.收件人EMail.DataPropertyName = "收件人EMail"
        me.收件人EMail.HeaderText = "收件人EMail"
        me.收件人EMail.Name = "收件人EMail"
        me.收件人EMail.ReadOnly = true
        '
        '預計出貨日
        '
        me.預計出貨日.DataPropertyName = "預計出貨日"
        me.預計出貨日.HeaderText = "預計出貨日"
        me.預計出貨日.Name = "預計出貨日"
        me.預計出貨日.ReadOnly = true
        '
        'ComboC63
        '
        me.ComboC63.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        me.ComboC63.FormattingEnabled = true
        me.ComboC63.Location = new System.Drawing.Point(534, 12)
        me.ComboC63.Name = "ComboC63"
        me.ComboC63.Size = new System.Drawing.Size(141, 24)
        me.ComboC63.TabIndex = 910
        '
        'gvP
        '
        me.gvP.AllowUserToAddRows = false
        me.gvP.AllowUserToDeleteRows = false
        me.gvP.AllowUserToResizeRows = false
        me.gvP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        me.gvP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DLp})
        me.gvP.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        me.gvP.Location = new System.Drawing.Point(2, 270)
        me.gvP.MultiSelect = false
        me.gvP.Name = "gvP"
        dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        dataGridViewCellStyle1.Font = new System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        me.gvP.RowHeadersDefaultCellStyle = dataGridViewCellStyle1
        me.gvP.RowTemplate.Height = 24
        me.gvP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        me.gvP.Size = new System.Drawing.Size(992, 191)
        me.gvP.TabIndex = 1
        '
        'DLp
        '
        me.DLp.DataPropertyName = "DLp"
        dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        dataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Black
        me.DLp.DefaultCellStyle = dataGridViewCellStyle2
        me.DLp.HeaderText = "刪"
        me.DLp.Name = "DLp"
        me.DLp.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        me.DLp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        me.DLp.Width = 30
        '
        'Labelpro
        '
        me.Labelpro.BackColor = System.Drawing.Color.Transparent
        me.Labelpro.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.Labelpro.ForeColor = System.Drawing.Color.Black
        me.Labelpro.Location = new System.Drawing.Point(842, 140)
        me.Labelpro.Name = "Labelpro"
        me.Labelpro.Size = new System.Drawing.Size(152, 19)
        me.Labelpro.TabIndex = 376
        me.Labelpro.Text = "0"
        me.Labelpro.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Labelmoney
        '
        me.Labelmoney.BackColor = System.Drawing.Color.Transparent
        me.Labelmoney.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.Labelmoney.ForeColor = System.Drawing.Color.Black
        me.Labelmoney.Location = new System.Drawing.Point(842, 200)
        me.Labelmoney.Name = "Labelmoney"
        me.Labelmoney.Size = new System.Drawing.Size(152, 19)
        me.Labelmoney.TabIndex = 377
        me.Labelmoney.Text = "0"
        me.Labelmoney.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TL2
        '
        me.TL2.AutoSize = true
        me.TL2.BackColor = System.Drawing.Color.DarkGray
        me.TL2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        me.TL2.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.TL2.ForeColor = System.Drawing.SystemColors.ControlText
        me.TL2.Location = new System.Drawing.Point(261, 0)
        me.TL2.Name = "TL2"
        me.TL2.Size = new System.Drawing.Size(19, 20)
        me.TL2.TabIndex = 380
        me.TL2.Text = "0"
        me.TL2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        me.TL2.Visible = false
        '
        'TL1
        '
        me.TL1.AutoSize = true
        me.TL1.BackColor = System.Drawing.Color.DarkGray
        me.TL1.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.TL1.ForeColor = System.Drawing.SystemColors.ControlText
        me.TL1.Location = new System.Drawing.Point(373, 101)
        me.TL1.Name = "TL1"
        me.TL1.Size = new System.Drawing.Size(17, 18)
        me.TL1.TabIndex = 374
        me.TL1.Text = "0"
        me.TL1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        me.TL1.Visible = false
        '
        'GroupBox2
        '
        me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        me.GroupBox2.Controls.Add(me.PanLoad)
        me.GroupBox2.Controls.Add(me.ComboSort)
        me.GroupBox2.Controls.Add(me.Linkckad)
        me.GroupBox2.Controls.Add(me.LinkLabel1)
        me.GroupBox2.Controls.Add(me.LinkLabel4)
        me.GroupBox2.Controls.Add(me.lKC705C1)
        me.GroupBox2.Controls.Add(me.TL2)
        me.GroupBox2.Controls.Add(me.TL1)
        me.GroupBox2.Controls.Add(me.Labelmoney)
        me.GroupBox2.Controls.Add(me.Labelpro)
        me.GroupBox2.Controls.Add(me.Label5)
        me.GroupBox2.Controls.Add(me.Label4)
        me.GroupBox2.Controls.Add(me.Labelorder)
        me.GroupBox2.Controls.Add(me.Label2)
        me.GroupBox2.Controls.Add(me.btnAdd)
        me.GroupBox2.Controls.Add(me.gvP)
        me.GroupBox2.Controls.Add(me.gvOrder)
        me.GroupBox2.Location = new System.Drawing.Point(7, 272)
        me.GroupBox2.Name = "GroupBox2"
        me.GroupBox2.Size = new System.Drawing.Size(1000, 461)
        me.GroupBox2.TabIndex = 908
        me.GroupBox2.TabStop = false
        me.GroupBox2.Text = "第二步【資料預覽】可勾選資料後，點擊整批編輯；最後請按右方【匯入訂單】"
        '
        'PanLoad
        '
        me.PanLoad.Controls.Add(me.LabLoad)
        me.PanLoad.Controls.Add(me.ProgressBar1)
        me.PanLoad.Location = new System.Drawing.Point(362, 183)
        me.PanLoad.Name = "PanLoad"
        me.PanLoad.Size = new System.Drawing.Size(310, 66)
        me.PanLoad.TabIndex = 623
        me.PanLoad.Visible = false
        '
        'LabLoad
        '
        me.LabLoad.AutoSize = true
        me.LabLoad.BackColor = System.Drawing.Color.Transparent
        me.LabLoad.Location = new System.Drawing.Point(114, 24)
        me.LabLoad.Name = "LabLoad"
        me.LabLoad.Size = new System.Drawing.Size(82, 16)
        me.LabLoad.TabIndex = 451
        me.LabLoad.Text = "99999/99999"
        me.LabLoad.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBar1
        '
        me.ProgressBar1.Location = new System.Drawing.Point(6, 8)
        me.ProgressBar1.Name = "ProgressBar1"
        me.ProgressBar1.Size = new System.Drawing.Size(300, 50)
        me.ProgressBar1.TabIndex = 449
        '
        'ComboSort
        '
        me.ComboSort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        me.ComboSort.FormattingEnabled = true
        me.ComboSort.Location = new System.Drawing.Point(877, 13)
        me.ComboSort.Name = "ComboSort"
        me.ComboSort.Size = new System.Drawing.Size(120, 24)
        me.ComboSort.TabIndex = 621
        '
        'Linkckad
        '
        me.Linkckad.BackColor = System.Drawing.Color.Transparent
        me.Linkckad.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(192,Byte),Integer))
        me.Linkckad.Location = new System.Drawing.Point(806, 16)
        me.Linkckad.Name = "Linkckad"
        me.Linkckad.Size = new System.Drawing.Size(69, 20)
        me.Linkckad.TabIndex = 622
        me.Linkckad.TabStop = true
        me.Linkckad.Tag = "A"
        me.Linkckad.Text = "排序A~Z"
        me.Linkckad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkLabel1
        '
        me.LinkLabel1.BackColor = System.Drawing.SystemColors.ControlLight
        me.LinkLabel1.LinkColor = System.Drawing.Color.Navy
        me.LinkLabel1.Location = new System.Drawing.Point(94, 25)
        me.LinkLabel1.Name = "LinkLabel1"
        me.LinkLabel1.Size = new System.Drawing.Size(40, 34)
        me.LinkLabel1.TabIndex = 618
        me.LinkLabel1.TabStop = true
        me.LinkLabel1.Text = "取消"
        me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel4
        '
        me.LinkLabel4.BackColor = System.Drawing.SystemColors.ControlLight
        me.LinkLabel4.LinkColor = System.Drawing.Color.Navy
        me.LinkLabel4.Location = new System.Drawing.Point(48, 25)
        me.LinkLabel4.Name = "LinkLabel4"
        me.LinkLabel4.Size = new System.Drawing.Size(40, 34)
        me.LinkLabel4.TabIndex = 617
        me.LinkLabel4.TabStop = true
        me.LinkLabel4.Text = "全選"
        me.LinkLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lKC705C1
        '
        me.lKC705C1.BackColor = System.Drawing.Color.Transparent
        me.lKC705C1.LinkColor = System.Drawing.Color.Navy
        me.lKC705C1.Location = new System.Drawing.Point(6, 25)
        me.lKC705C1.Name = "lKC705C1"
        me.lKC705C1.Size = new System.Drawing.Size(40, 34)
        me.lKC705C1.TabIndex = 616
        me.lKC705C1.TabStop = true
        me.lKC705C1.Text = "選擇" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "編輯" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        me.lKC705C1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboEmp
        '
        me.ComboEmp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        me.ComboEmp.FormattingEnabled = true
        me.ComboEmp.Location = new System.Drawing.Point(761, 12)
        me.ComboEmp.Name = "ComboEmp"
        me.ComboEmp.Size = new System.Drawing.Size(101, 24)
        me.ComboEmp.TabIndex = 920
        '
        'Label39
        '
        me.Label39.BackColor = System.Drawing.Color.Transparent
        me.Label39.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.Label39.ForeColor = System.Drawing.Color.Black
        me.Label39.Location = new System.Drawing.Point(681, 12)
        me.Label39.Name = "Label39"
        me.Label39.Size = new System.Drawing.Size(74, 24)
        me.Label39.TabIndex = 921
        me.Label39.Text = "打單人員"
        me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lKList
        '
        me.lKList.BackColor = System.Drawing.Color.Transparent
        me.lKList.LinkColor = System.Drawing.Color.Navy
        me.lKList.Location = new System.Drawing.Point(328, 7)
        me.lKList.Name = "lKList"
        me.lKList.Size = new System.Drawing.Size(160, 30)
        me.lKList.TabIndex = 922
        me.lKList.TabStop = true
        me.lKList.Text = "用符號讀取商品代碼"
        me.lKList.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkLabel5
        '
        me.LinkLabel5.BackColor = System.Drawing.Color.Transparent
        me.LinkLabel5.LinkColor = System.Drawing.Color.Navy
        me.LinkLabel5.Location = new System.Drawing.Point(59, 12)
        me.LinkLabel5.Name = "LinkLabel5"
        me.LinkLabel5.Size = new System.Drawing.Size(85, 19)
        me.LinkLabel5.TabIndex = 923
        me.LinkLabel5.TabStop = true
        me.LinkLabel5.Text = "範例EXCEL"
        me.LinkLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabOption
        '
        me.LinkLabOption.BackColor = System.Drawing.Color.Transparent
        me.LinkLabOption.LinkColor = System.Drawing.Color.Navy
        me.LinkLabOption.Location = new System.Drawing.Point(144, 12)
        me.LinkLabOption.Name = "LinkLabOption"
        me.LinkLabOption.Size = new System.Drawing.Size(112, 19)
        me.LinkLabOption.TabIndex = 924
        me.LinkLabOption.TabStop = true
        me.LinkLabOption.Text = "自訂欄位順序"
        me.LinkLabOption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel6
        '
        me.LinkLabel6.BackColor = System.Drawing.Color.Transparent
        me.LinkLabel6.LinkColor = System.Drawing.Color.Navy
        me.LinkLabel6.Location = new System.Drawing.Point(260, 12)
        me.LinkLabel6.Name = "LinkLabel6"
        me.LinkLabel6.Size = new System.Drawing.Size(77, 19)
        me.LinkLabel6.TabIndex = 925
        me.LinkLabel6.TabStop = true
        me.LinkLabel6.Text = "比對設定"
        me.LinkLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel7
        '
        me.LinkLabel7.BackColor = System.Drawing.Color.Transparent
        me.LinkLabel7.LinkColor = System.Drawing.Color.DarkRed
        me.LinkLabel7.Location = new System.Drawing.Point(872, 16)
        me.LinkLabel7.Name = "LinkLabel7"
        me.LinkLabel7.Size = new System.Drawing.Size(46, 19)
        me.LinkLabel7.TabIndex = 926
        me.LinkLabel7.TabStop = true
        me.LinkLabel7.Text = "說明"
        me.LinkLabel7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BackgroundWorkerBKCk
        '
        me.BackgroundWorkerBKCk.WorkerReportsProgress = true
        me.BackgroundWorkerBKCk.WorkerSupportsCancellation = true
        '
        'LabDownspp
        '
        me.LabDownspp.BackColor = System.Drawing.Color.Transparent
        me.LabDownspp.Font = new System.Drawing.Font("Arial", 12!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        me.LabDownspp.ForeColor = System.Drawing.Color.Black
        me.LabDownspp.Location = new System.Drawing.Point(-11, 120)
        me.LabDownspp.Name = "LabDownspp"
        me.LabDownspp.Size = new System.Drawing.Size(133, 19)
        me.LabDownspp.TabIndex = 977
        me.LabDownspp.Text = "蝦皮折扣"
        me.LabDownspp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        me.LabDownspp.Visible = false
        '
        'ComboDownSpp
        '
        me.ComboDownSpp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        me.ComboDownSpp.FormattingEnabled = true
        me.ComboDownSpp.Location = new System.Drawing.Point(128, 118)
        me.ComboDownSpp.Name = "ComboDownSpp"
        me.ComboDownSpp.Size = new System.Drawing.Size(287, 24)
        me.ComboDownSpp.TabIndex = 976
        me.ComboDownSpp.Visible = false
        '
        'frmCustOrderInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 16!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1014, 735)
        Me.Controls.Add(Me.LinkLabOption)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.LinkLabel5)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.ComboEmp)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.txtC42)
        Me.Controls.Add(Me.LabelC46)
        Me.Controls.Add(Me.LabC63)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ComboC63)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.TxtC60)
        Me.Controls.Add(Me.LabC59)
        Me.Controls.Add(Me.Label38)
        Me.Controls.Add(Me.TxtC62)
        Me.Controls.Add(Me.TxtC59)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lKList)
        Me.Controls.Add(Me.LinkLabel6)
        Me.Controls.Add(Me.LinkLabel7)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmCustOrderInput"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "雅虎超級商城"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.gvOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.PanLoad.ResumeLayout(False)
        Me.PanLoad.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
