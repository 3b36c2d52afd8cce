Partial Class frmCustOrderInput2
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.TxtC12 = New System.Windows.Forms.TextBox()
        Me.TxtC14 = New System.Windows.Forms.TextBox()
        Me.TxtC02 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtC49 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TxtC13 = New System.Windows.Forms.TextBox()
        Me.txtC70 = New System.Windows.Forms.TextBox()
        Me.txtC42 = New System.Windows.Forms.TextBox()
        Me.LabelC46 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TxtC60 = New System.Windows.Forms.TextBox()
        Me.LabC59 = New System.Windows.Forms.Label()
        Me.TxtC77 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtC73 = New System.Windows.Forms.TextBox()
        Me.txtC72 = New System.Windows.Forms.TextBox()
        Me.TxtC56 = New System.Windows.Forms.TextBox()
        Me.TxtC55 = New System.Windows.Forms.TextBox()
        Me.TxtC62 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TxtIn = New System.Windows.Forms.TextBox()
        Me.lblLate = New System.Windows.Forms.Label()
        Me.txtPS1 = New System.Windows.Forms.TextBox()
        Me.ComboC45 = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.G1D = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ComboC52 = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.G2D = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.G2Image = New System.Windows.Forms.DataGridViewImageColumn()
        Me.TxtC50 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TxtC51 = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TxtC24 = New System.Windows.Forms.TextBox()
        Me.TxtA01 = New System.Windows.Forms.TextBox()
        Me.TxtC04L1 = New System.Windows.Forms.LinkLabel()
        Me.TxtC03 = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtPhoto = New System.Windows.Forms.TextBox()
        Me.TxtC25 = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TxtC04L = New System.Windows.Forms.Label()
        Me.TxtC26 = New System.Windows.Forms.TextBox()
        Me.TxtC04Card = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TxtC59 = New System.Windows.Forms.TextBox()
        Me.lbl_B39 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtC46 = New System.Windows.Forms.TextBox()
        Me.txtC46P = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Txttax3 = New System.Windows.Forms.TextBox()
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
        Me.txtPS = New System.Windows.Forms.TextBox()
        Me.List2 = New System.Windows.Forms.ListBox()
        Me.LabC63 = New System.Windows.Forms.Label()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.ComboC122 = New System.Windows.Forms.ComboBox()
        Me.CheckOPEN = New System.Windows.Forms.CheckBox()
        Me.btnIn = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblErr = New System.Windows.Forms.Label()
        Me.lblRt = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblFile = New System.Windows.Forms.Label()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.btnAgain = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TxtC01 = New System.Windows.Forms.TextBox()
        Me.ComboC05 = New System.Windows.Forms.ComboBox()
        Me.ComboA02 = New System.Windows.Forms.ComboBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.TxtC04 = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TxtC05 = New System.Windows.Forms.TextBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Labelorder = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.gvOrder = New System.Windows.Forms.DataGridView()
        Me.DL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.編號 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.明細 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.訂購日期 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.訂購人 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.訂購人行動電話 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.訂購人電話 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.收件人 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.收件人行動電話 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.收件人電話 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.郵遞區號 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.收件地址 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.服務員 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.訂金 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.運費 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.折扣 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.訂單備註 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.物流商 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.物流方式 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.物流名稱 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.統一編號 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.發票抬頭 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.顧客付款方式 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.顧客付款方式名稱 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.收件人EMail = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.預計出貨日 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ComboC63 = New System.Windows.Forms.ComboBox()
        Me.gvP = New System.Windows.Forms.DataGridView()
        Me.DLp = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Labelpro = New System.Windows.Forms.Label()
        Me.Labelmoney = New System.Windows.Forms.Label()
        Me.TL2 = New System.Windows.Forms.Label()
        Me.TL1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.lKC705C1 = New System.Windows.Forms.LinkLabel()
        Me.ComboEmp = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lKList = New System.Windows.Forms.LinkLabel()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.gvOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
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
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(12, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(86, 24)
        Me.Label9.TabIndex = 355
        Me.Label9.Text = "讀取檔案"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC49
        '
        Me.TxtC49.Location = New System.Drawing.Point(-79, 58)
        Me.TxtC49.Name = "TxtC49"
        Me.TxtC49.Size = New System.Drawing.Size(140, 22)
        Me.TxtC49.TabIndex = 322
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
        'txtC70
        '
        Me.txtC70.Location = New System.Drawing.Point(57, 529)
        Me.txtC70.Name = "txtC70"
        Me.txtC70.Size = New System.Drawing.Size(116, 22)
        Me.txtC70.TabIndex = 922
        Me.txtC70.Visible = False
        '
        'txtC42
        '
        Me.txtC42.Location = New System.Drawing.Point(1455, 163)
        Me.txtC42.Name = "txtC42"
        Me.txtC42.Size = New System.Drawing.Size(447, 22)
        Me.txtC42.TabIndex = 919
        '
        'LabelC46
        '
        Me.LabelC46.BackColor = System.Drawing.Color.Transparent
        Me.LabelC46.ForeColor = System.Drawing.Color.White
        Me.LabelC46.Location = New System.Drawing.Point(527, 360)
        Me.LabelC46.Name = "LabelC46"
        Me.LabelC46.Size = New System.Drawing.Size(115, 22)
        Me.LabelC46.TabIndex = 918
        Me.LabelC46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelC46.Visible = False
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.Transparent
        Me.Label37.ForeColor = System.Drawing.Color.White
        Me.Label37.Location = New System.Drawing.Point(261, 278)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(93, 22)
        Me.Label37.TabIndex = 913
        Me.Label37.Text = "物流商"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label37.Visible = False
        '
        'TxtC60
        '
        Me.TxtC60.Location = New System.Drawing.Point(729, 278)
        Me.TxtC60.Name = "TxtC60"
        Me.TxtC60.Size = New System.Drawing.Size(133, 22)
        Me.TxtC60.TabIndex = 914
        Me.TxtC60.Visible = False
        '
        'LabC59
        '
        Me.LabC59.BackColor = System.Drawing.Color.Transparent
        Me.LabC59.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabC59.ForeColor = System.Drawing.Color.Navy
        Me.LabC59.Location = New System.Drawing.Point(486, 281)
        Me.LabC59.Name = "LabC59"
        Me.LabC59.Size = New System.Drawing.Size(157, 16)
        Me.LabC59.TabIndex = 917
        Me.LabC59.Text = "xxxx,貨到收款"
        Me.LabC59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabC59.Visible = False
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
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.Transparent
        Me.Label38.ForeColor = System.Drawing.Color.White
        Me.Label38.Location = New System.Drawing.Point(636, 278)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(90, 22)
        Me.Label38.TabIndex = 915
        Me.Label38.Text = "物流單號"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label38.Visible = False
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
        'TxtC56
        '
        Me.TxtC56.Location = New System.Drawing.Point(241, 249)
        Me.TxtC56.Name = "TxtC56"
        Me.TxtC56.Size = New System.Drawing.Size(445, 22)
        Me.TxtC56.TabIndex = 377
        '
        'TxtC55
        '
        Me.TxtC55.Location = New System.Drawing.Point(-128, 247)
        Me.TxtC55.Name = "TxtC55"
        Me.TxtC55.Size = New System.Drawing.Size(140, 22)
        Me.TxtC55.TabIndex = 376
        '
        'TxtC62
        '
        Me.TxtC62.Location = New System.Drawing.Point(423, 278)
        Me.TxtC62.Name = "TxtC62"
        Me.TxtC62.Size = New System.Drawing.Size(54, 22)
        Me.TxtC62.TabIndex = 916
        Me.TxtC62.Visible = False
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
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.G1D})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView1.Location = New System.Drawing.Point(-178, 261)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(290, 99)
        Me.DataGridView1.TabIndex = 335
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
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.G2D, Me.G2Image})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView2.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView2.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView2.Location = New System.Drawing.Point(-178, 393)
        Me.DataGridView2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGridView2.MultiSelect = False
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.RowTemplate.Height = 24
        Me.DataGridView2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView2.Size = New System.Drawing.Size(290, 77)
        Me.DataGridView2.TabIndex = 336
        '
        'G2D
        '
        Me.G2D.DataPropertyName = "G2D"
        Me.G2D.HeaderText = "G2D"
        Me.G2D.Name = "G2D"
        Me.G2D.ReadOnly = True
        '
        'G2Image
        '
        Me.G2Image.DataPropertyName = "G2Image"
        Me.G2Image.HeaderText = "G2Image"
        Me.G2Image.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
        Me.G2Image.Name = "G2Image"
        Me.G2Image.ReadOnly = True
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
        'TxtC04Card
        '
        Me.TxtC04Card.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtC04Card.Location = New System.Drawing.Point(523, 10)
        Me.TxtC04Card.Name = "TxtC04Card"
        Me.TxtC04Card.Size = New System.Drawing.Size(200, 29)
        Me.TxtC04Card.TabIndex = 320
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
        'TxtC59
        '
        Me.TxtC59.Location = New System.Drawing.Point(359, 278)
        Me.TxtC59.Name = "TxtC59"
        Me.TxtC59.Size = New System.Drawing.Size(62, 22)
        Me.TxtC59.TabIndex = 912
        Me.TxtC59.Visible = False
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
        'txtC46
        '
        Me.txtC46.Location = New System.Drawing.Point(92, 139)
        Me.txtC46.Name = "txtC46"
        Me.txtC46.Size = New System.Drawing.Size(88, 22)
        Me.txtC46.TabIndex = 100
        Me.txtC46.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        'Txttax3
        '
        Me.Txttax3.Location = New System.Drawing.Point(92, 242)
        Me.Txttax3.Name = "Txttax3"
        Me.Txttax3.Size = New System.Drawing.Size(88, 22)
        Me.Txttax3.TabIndex = 205
        Me.Txttax3.TabStop = False
        Me.Txttax3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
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
        'List2
        '
        Me.List2.FormattingEnabled = True
        Me.List2.HorizontalScrollbar = True
        Me.List2.ItemHeight = 16
        Me.List2.Location = New System.Drawing.Point(6, 117)
        Me.List2.Name = "List2"
        Me.List2.ScrollAlwaysVisible = True
        Me.List2.Size = New System.Drawing.Size(971, 100)
        Me.List2.TabIndex = 401
        '
        'LabC63
        '
        Me.LabC63.BackColor = System.Drawing.Color.Transparent
        Me.LabC63.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabC63.ForeColor = System.Drawing.Color.Black
        Me.LabC63.Location = New System.Drawing.Point(259, 12)
        Me.LabC63.Name = "LabC63"
        Me.LabC63.Size = New System.Drawing.Size(89, 24)
        Me.LabC63.TabIndex = 911
        Me.LabC63.Text = "據點"
        Me.LabC63.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkLabel3
        '
        Me.LinkLabel3.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel3.LinkColor = System.Drawing.Color.DarkRed
        Me.LinkLabel3.Location = New System.Drawing.Point(580, 91)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(153, 19)
        Me.LinkLabel3.TabIndex = 400
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "訂購日期不同時"
        Me.LinkLabel3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboC122
        '
        Me.ComboC122.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC122.FormattingEnabled = True
        Me.ComboC122.Location = New System.Drawing.Point(743, 87)
        Me.ComboC122.Name = "ComboC122"
        Me.ComboC122.Size = New System.Drawing.Size(234, 24)
        Me.ComboC122.TabIndex = 399
        '
        'CheckOPEN
        '
        Me.CheckOPEN.BackColor = System.Drawing.Color.Transparent
        Me.CheckOPEN.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckOPEN.ForeColor = System.Drawing.Color.Black
        Me.CheckOPEN.Location = New System.Drawing.Point(997, 126)
        Me.CheckOPEN.Name = "CheckOPEN"
        Me.CheckOPEN.Size = New System.Drawing.Size(135, 20)
        Me.CheckOPEN.TabIndex = 379
        Me.CheckOPEN.TabStop = False
        Me.CheckOPEN.Text = "匯入後開啟"
        Me.CheckOPEN.UseVisualStyleBackColor = False
        '
        'btnIn
        '
        Me.btnIn.BackgroundImage = My.Resources.Resources.black_icon
        Me.btnIn.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnIn.FlatAppearance.BorderSize = 0
        Me.btnIn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnIn.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnIn.ForeColor = System.Drawing.Color.Black
        Me.btnIn.Location = New System.Drawing.Point(997, 68)
        Me.btnIn.Name = "btnIn"
        Me.btnIn.Size = New System.Drawing.Size(135, 43)
        Me.btnIn.TabIndex = 352
        Me.btnIn.Text = "匯入"
        Me.btnIn.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(240, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 19)
        Me.Label1.TabIndex = 381
        Me.Label1.Text = "錯誤筆數"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Location = New System.Drawing.Point(9, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 19)
        Me.Label3.TabIndex = 380
        Me.Label3.Text = "正確筆數 "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblErr
        '
        Me.lblErr.BackColor = System.Drawing.Color.Transparent
        Me.lblErr.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErr.ForeColor = System.Drawing.Color.Black
        Me.lblErr.Location = New System.Drawing.Point(364, 93)
        Me.lblErr.Name = "lblErr"
        Me.lblErr.Size = New System.Drawing.Size(99, 18)
        Me.lblErr.TabIndex = 383
        Me.lblErr.Text = "0"
        Me.lblErr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRt
        '
        Me.lblRt.BackColor = System.Drawing.Color.Transparent
        Me.lblRt.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRt.ForeColor = System.Drawing.Color.Black
        Me.lblRt.Location = New System.Drawing.Point(132, 93)
        Me.lblRt.Name = "lblRt"
        Me.lblRt.Size = New System.Drawing.Size(85, 18)
        Me.lblRt.TabIndex = 382
        Me.lblRt.Text = "0"
        Me.lblRt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnClose
        '
        Me.btnClose.BackgroundImage = My.Resources.Resources.gray_icon
        Me.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Black
        Me.btnClose.Location = New System.Drawing.Point(1046, 12)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(101, 32)
        Me.btnClose.TabIndex = 904
        Me.btnClose.Text = "關閉"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lblFile
        '
        Me.lblFile.BackColor = System.Drawing.Color.Transparent
        Me.lblFile.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFile.ForeColor = System.Drawing.Color.Black
        Me.lblFile.Location = New System.Drawing.Point(111, 21)
        Me.lblFile.Name = "lblFile"
        Me.lblFile.Size = New System.Drawing.Size(867, 24)
        Me.lblFile.TabIndex = 365
        Me.lblFile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOpen
        '
        Me.btnOpen.BackgroundImage = My.Resources.Resources.black_icon
        Me.btnOpen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOpen.FlatAppearance.BorderSize = 0
        Me.btnOpen.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpen.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpen.ForeColor = System.Drawing.Color.Black
        Me.btnOpen.Location = New System.Drawing.Point(997, 19)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(135, 43)
        Me.btnOpen.TabIndex = 364
        Me.btnOpen.Text = "開啟"
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.List2)
        Me.GroupBox1.Controls.Add(Me.LinkLabel3)
        Me.GroupBox1.Controls.Add(Me.ComboC122)
        Me.GroupBox1.Controls.Add(Me.CheckOPEN)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblErr)
        Me.GroupBox1.Controls.Add(Me.lblRt)
        Me.GroupBox1.Controls.Add(Me.lblCount)
        Me.GroupBox1.Controls.Add(Me.Label40)
        Me.GroupBox1.Controls.Add(Me.Label41)
        Me.GroupBox1.Controls.Add(Me.lblFile)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.btnOpen)
        Me.GroupBox1.Controls.Add(Me.btnIn)
        Me.GroupBox1.Controls.Add(Me.btnAgain)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 42)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1155, 221)
        Me.GroupBox1.TabIndex = 907
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "第一步【匯入檔案】"
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.Transparent
        Me.lblCount.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCount.ForeColor = System.Drawing.Color.Black
        Me.lblCount.Location = New System.Drawing.Point(92, 57)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(93, 24)
        Me.lblCount.TabIndex = 379
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.Transparent
        Me.Label40.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label40.Location = New System.Drawing.Point(201, 60)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(28, 18)
        Me.Label40.TabIndex = 378
        Me.Label40.Text = "筆"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label41.Location = New System.Drawing.Point(13, 60)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(65, 18)
        Me.Label41.TabIndex = 376
        Me.Label41.Text = "已檢查"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAgain
        '
        Me.btnAgain.BackgroundImage = My.Resources.Resources.black_icon
        Me.btnAgain.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAgain.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAgain.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAgain.ForeColor = System.Drawing.Color.White
        Me.btnAgain.Location = New System.Drawing.Point(997, 68)
        Me.btnAgain.Name = "btnAgain"
        Me.btnAgain.Size = New System.Drawing.Size(135, 43)
        Me.btnAgain.TabIndex = 370
        Me.btnAgain.Text = "重新匯入"
        Me.btnAgain.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TxtC77)
        Me.Panel1.Controls.Add(Me.txtC70)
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
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Controls.Add(Me.ComboC52)
        Me.Panel1.Controls.Add(Me.Label27)
        Me.Panel1.Controls.Add(Me.DataGridView2)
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
        Me.Panel1.Location = New System.Drawing.Point(1312, 74)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(814, 608)
        Me.Panel1.TabIndex = 909
        Me.Panel1.Visible = False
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
        'LinkLabel2
        '
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.LinkColor = System.Drawing.Color.DarkRed
        Me.LinkLabel2.Location = New System.Drawing.Point(819, 16)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(222, 19)
        Me.LinkLabel2.TabIndex = 905
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "如何使用訂單資料匯入?"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LinkLabel2.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(990, 137)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(152, 19)
        Me.Label5.TabIndex = 374
        Me.Label5.Text = " 總訂單金額 "
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(990, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(152, 19)
        Me.Label4.TabIndex = 373
        Me.Label4.Text = " 總商品數 "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Labelorder
        '
        Me.Labelorder.BackColor = System.Drawing.Color.Transparent
        Me.Labelorder.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelorder.ForeColor = System.Drawing.Color.Black
        Me.Labelorder.Location = New System.Drawing.Point(990, 46)
        Me.Labelorder.Name = "Labelorder"
        Me.Labelorder.Size = New System.Drawing.Size(152, 19)
        Me.Labelorder.TabIndex = 375
        Me.Labelorder.Text = "0"
        Me.Labelorder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(990, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 19)
        Me.Label2.TabIndex = 372
        Me.Label2.Text = " 訂單筆數 "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnAdd
        '
        Me.btnAdd.BackgroundImage = My.Resources.Resources.blue_icon01
        Me.btnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnAdd.FlatAppearance.BorderSize = 0
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdd.ForeColor = System.Drawing.Color.Black
        Me.btnAdd.Location = New System.Drawing.Point(989, 189)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(153, 42)
        Me.btnAdd.TabIndex = 371
        Me.btnAdd.Text = "匯入訂單"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'gvOrder
        '
        Me.gvOrder.AllowUserToAddRows = False
        Me.gvOrder.ColumnHeadersHeight = 42
        Me.gvOrder.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DL, Me.編號, Me.明細, Me.訂購日期, Me.訂購人, Me.訂購人行動電話, Me.訂購人電話, Me.收件人, Me.收件人行動電話, Me.收件人電話, Me.郵遞區號, Me.收件地址, Me.服務員, Me.訂金, Me.運費, Me.折扣, Me.訂單備註, Me.物流商, Me.物流方式, Me.物流名稱, Me.統一編號, Me.發票抬頭, Me.顧客付款方式, Me.顧客付款方式名稱, Me.收件人EMail, Me.預計出貨日})
        Me.gvOrder.Location = New System.Drawing.Point(2, 21)
        Me.gvOrder.Name = "gvOrder"
        Me.gvOrder.ReadOnly = True
        Me.gvOrder.RowTemplate.Height = 24
        Me.gvOrder.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.gvOrder.Size = New System.Drawing.Size(962, 212)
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
        '物流名稱
        '
        Me.物流名稱.DataPropertyName = "物流名稱"
        Me.物流名稱.HeaderText = "物流名稱"
        Me.物流名稱.Name = "物流名稱"
        Me.物流名稱.ReadOnly = True
        Me.物流名稱.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.物流名稱.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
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
        Me.顧客付款方式.HeaderText = "顧客付款方式"
        Me.顧客付款方式.Name = "顧客付款方式"
        Me.顧客付款方式.ReadOnly = True
        '
        '顧客付款方式名稱
        '
        Me.顧客付款方式名稱.DataPropertyName = "顧客付款方式名稱"
        Me.顧客付款方式名稱.HeaderText = "顧客付款方式名稱"
        Me.顧客付款方式名稱.Name = "顧客付款方式名稱"
        Me.顧客付款方式名稱.ReadOnly = True
        Me.顧客付款方式名稱.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.顧客付款方式名稱.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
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
        'ComboC63
        '
        Me.ComboC63.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC63.FormattingEnabled = True
        Me.ComboC63.Location = New System.Drawing.Point(349, 12)
        Me.ComboC63.Name = "ComboC63"
        Me.ComboC63.Size = New System.Drawing.Size(210, 24)
        Me.ComboC63.TabIndex = 910
        '
        'gvP
        '
        Me.gvP.AllowUserToAddRows = False
        Me.gvP.AllowUserToDeleteRows = False
        Me.gvP.AllowUserToResizeRows = False
        Me.gvP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gvP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DLp})
        Me.gvP.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.gvP.Location = New System.Drawing.Point(2, 235)
        Me.gvP.MultiSelect = False
        Me.gvP.Name = "gvP"
        Me.gvP.RowTemplate.Height = 24
        Me.gvP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.gvP.Size = New System.Drawing.Size(1139, 226)
        Me.gvP.TabIndex = 1
        '
        'DLp
        '
        Me.DLp.DataPropertyName = "DLp"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Black
        Me.DLp.DefaultCellStyle = DataGridViewCellStyle3
        Me.DLp.HeaderText = "刪"
        Me.DLp.Name = "DLp"
        Me.DLp.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DLp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DLp.Width = 30
        '
        'Labelpro
        '
        Me.Labelpro.BackColor = System.Drawing.Color.Transparent
        Me.Labelpro.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelpro.ForeColor = System.Drawing.Color.Black
        Me.Labelpro.Location = New System.Drawing.Point(990, 107)
        Me.Labelpro.Name = "Labelpro"
        Me.Labelpro.Size = New System.Drawing.Size(152, 19)
        Me.Labelpro.TabIndex = 376
        Me.Labelpro.Text = "0"
        Me.Labelpro.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Labelmoney
        '
        Me.Labelmoney.BackColor = System.Drawing.Color.Transparent
        Me.Labelmoney.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelmoney.ForeColor = System.Drawing.Color.Black
        Me.Labelmoney.Location = New System.Drawing.Point(990, 167)
        Me.Labelmoney.Name = "Labelmoney"
        Me.Labelmoney.Size = New System.Drawing.Size(152, 19)
        Me.Labelmoney.TabIndex = 377
        Me.Labelmoney.Text = "0"
        Me.Labelmoney.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TL2
        '
        Me.TL2.AutoSize = True
        Me.TL2.BackColor = System.Drawing.Color.DarkGray
        Me.TL2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TL2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TL2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TL2.Location = New System.Drawing.Point(261, 0)
        Me.TL2.Name = "TL2"
        Me.TL2.Size = New System.Drawing.Size(19, 20)
        Me.TL2.TabIndex = 380
        Me.TL2.Text = "0"
        Me.TL2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TL2.UseCompatibleTextRendering = True
        Me.TL2.Visible = False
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
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.LinkLabel1)
        Me.GroupBox2.Controls.Add(Me.LinkLabel4)
        Me.GroupBox2.Controls.Add(Me.lKC705C1)
        Me.GroupBox2.Controls.Add(Me.TL2)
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
        Me.GroupBox2.Location = New System.Drawing.Point(7, 272)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1155, 461)
        Me.GroupBox2.TabIndex = 908
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "第二步【資料預覽】"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Navy
        Me.LinkLabel1.Location = New System.Drawing.Point(110, 24)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(47, 34)
        Me.LinkLabel1.TabIndex = 618
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "取消"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel4
        '
        Me.LinkLabel4.BackColor = System.Drawing.SystemColors.ControlLight
        Me.LinkLabel4.LinkColor = System.Drawing.Color.Navy
        Me.LinkLabel4.Location = New System.Drawing.Point(56, 24)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(47, 34)
        Me.LinkLabel4.TabIndex = 617
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "全選"
        Me.LinkLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lKC705C1
        '
        Me.lKC705C1.BackColor = System.Drawing.Color.Transparent
        Me.lKC705C1.LinkColor = System.Drawing.Color.Navy
        Me.lKC705C1.Location = New System.Drawing.Point(6, 24)
        Me.lKC705C1.Name = "lKC705C1"
        Me.lKC705C1.Size = New System.Drawing.Size(47, 34)
        Me.lKC705C1.TabIndex = 616
        Me.lKC705C1.TabStop = True
        Me.lKC705C1.Text = "選擇" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "編輯" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lKC705C1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboEmp
        '
        Me.ComboEmp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboEmp.FormattingEnabled = True
        Me.ComboEmp.Location = New System.Drawing.Point(671, 12)
        Me.ComboEmp.Name = "ComboEmp"
        Me.ComboEmp.Size = New System.Drawing.Size(140, 24)
        Me.ComboEmp.TabIndex = 920
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(575, 12)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(89, 24)
        Me.Label39.TabIndex = 921
        Me.Label39.Text = "打單人員"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lKList
        '
        Me.lKList.BackColor = System.Drawing.Color.Transparent
        Me.lKList.LinkColor = System.Drawing.Color.Navy
        Me.lKList.Location = New System.Drawing.Point(8, 14)
        Me.lKList.Name = "lKList"
        Me.lKList.Size = New System.Drawing.Size(282, 19)
        Me.lKList.TabIndex = 922
        Me.lKList.TabStop = True
        Me.lKList.Text = "用符號讀取商品代碼"
        Me.lKList.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmCustOrderInput2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Ez_Invtry
        Me.ClientSize = New System.Drawing.Size(1183, 735)
        Me.Controls.Add(Me.lKList)
        Me.Controls.Add(Me.Label39)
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
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustOrderInput2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "雅虎超級商城"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.gvOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
