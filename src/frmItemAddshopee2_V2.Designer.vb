Partial Class frmItemAddshopee2_V2
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.C08 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C09 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C03 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.C07 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EZC01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EZGP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ComboItemType = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.ComboAPID = New System.Windows.Forms.ComboBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Day1 = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Day2 = New System.Windows.Forms.MaskedTextBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.EZC09 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EZQty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Labelcount1 = New System.Windows.Forms.Label()
        Me.txtA01 = New System.Windows.Forms.TextBox()
        Me.EZC04N = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.EZC04 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.EZA01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.Panel22 = New System.Windows.Forms.Panel()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.LabList2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabList1 = New System.Windows.Forms.Label()
        Me.TxtC01ref = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.Labelcount = New System.Windows.Forms.Label()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.CK = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.A01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ComboType = New System.Windows.Forms.ComboBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.TextA01 = New System.Windows.Forms.TextBox()
        Me.txtPhoto = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TxtC31 = New System.Windows.Forms.TextBox()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel22.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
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
        'C08
        '
        Me.C08.DataPropertyName = "C08"
        Me.C08.HeaderText = "C08"
        Me.C08.Name = "C08"
        '
        'C09
        '
        Me.C09.DataPropertyName = "C09"
        Me.C09.HeaderText = "C09"
        Me.C09.Name = "C09"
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
        'C10
        '
        Me.C10.DataPropertyName = "C10"
        Me.C10.HeaderText = "C10"
        Me.C10.Name = "C10"
        '
        'C07
        '
        Me.C07.DataPropertyName = "C07"
        Me.C07.HeaderText = "C07"
        Me.C07.Name = "C07"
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ComboItemType)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.ComboAPID)
        Me.GroupBox1.Controls.Add(Me.Label43)
        Me.GroupBox1.Controls.Add(Me.Label42)
        Me.GroupBox1.Controls.Add(Me.Day1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Day2)
        Me.GroupBox1.Location = New System.Drawing.Point(309, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(633, 105)
        Me.GroupBox1.TabIndex = 962
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "第2步: 篩選、讀取蝦皮商品"
        '
        'ComboItemType
        '
        Me.ComboItemType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboItemType.FormattingEnabled = True
        Me.ComboItemType.Location = New System.Drawing.Point(78, 63)
        Me.ComboItemType.Name = "ComboItemType"
        Me.ComboItemType.Size = New System.Drawing.Size(104, 24)
        Me.ComboItemType.TabIndex = 955
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(-2, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 24)
        Me.Label2.TabIndex = 956
        Me.Label2.Text = "狀態"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Button3
        '
        Me.Button3.BackgroundImage = Global.SeltaLor.My.Resources.Resources.black_icon2
        Me.Button3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button3.FlatAppearance.BorderSize = 0
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Black
        Me.Button3.Location = New System.Drawing.Point(377, 59)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(121, 35)
        Me.Button3.TabIndex = 953
        Me.Button3.Text = "全商品讀取"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.BackgroundImage = Global.SeltaLor.My.Resources.Resources.black_icon2
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Location = New System.Drawing.Point(506, 59)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(123, 35)
        Me.Button2.TabIndex = 948
        Me.Button2.Text = "日期區間讀取"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ComboAPID
        '
        Me.ComboAPID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboAPID.FormattingEnabled = True
        Me.ComboAPID.Location = New System.Drawing.Point(78, 28)
        Me.ComboAPID.Name = "ComboAPID"
        Me.ComboAPID.Size = New System.Drawing.Size(166, 24)
        Me.ComboAPID.TabIndex = 951
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.Transparent
        Me.Label43.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(-2, 26)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(78, 24)
        Me.Label43.TabIndex = 952
        Me.Label43.Text = "蝦皮商店"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.Transparent
        Me.Label42.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label42.Location = New System.Drawing.Point(516, 30)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(21, 18)
        Me.Label42.TabIndex = 948
        Me.Label42.Text = "~"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Day1
        '
        Me.Day1.Culture = New System.Globalization.CultureInfo("zh-HK")
        Me.Day1.Location = New System.Drawing.Point(426, 28)
        Me.Day1.Mask = "0000/00/00"
        Me.Day1.Name = "Day1"
        Me.Day1.Size = New System.Drawing.Size(88, 22)
        Me.Day1.TabIndex = 945
        Me.Day1.ValidatingType = GetType(Date)
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(245, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(179, 22)
        Me.Label1.TabIndex = 946
        Me.Label1.Text = "蝦皮商品新增/修改日期"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Day2
        '
        Me.Day2.Culture = New System.Globalization.CultureInfo("zh-HK")
        Me.Day2.Location = New System.Drawing.Point(541, 28)
        Me.Day2.Mask = "0000/00/00"
        Me.Day2.Name = "Day2"
        Me.Day2.Size = New System.Drawing.Size(88, 22)
        Me.Day2.TabIndex = 947
        Me.Day2.ValidatingType = GetType(Date)
        '
        'LinkLabel2
        '
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel2.LinkColor = System.Drawing.Color.DarkRed
        Me.LinkLabel2.Location = New System.Drawing.Point(967, 93)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(43, 18)
        Me.LinkLabel2.TabIndex = 954
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "說明"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnClose
        '
        Me.btnClose.BackgroundImage = Global.SeltaLor.My.Resources.Resources.gray_icon
        Me.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Black
        Me.btnClose.Location = New System.Drawing.Point(947, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(61, 61)
        Me.btnClose.TabIndex = 933
        Me.btnClose.Text = "關閉"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'LinkLabel6
        '
        Me.LinkLabel6.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel6.LinkColor = System.Drawing.Color.Navy
        Me.LinkLabel6.Location = New System.Drawing.Point(946, 70)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(66, 19)
        Me.LinkLabel6.TabIndex = 950
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Text = "API設定"
        Me.LinkLabel6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(686, 614)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 74)
        Me.Label3.TabIndex = 960
        Me.Label3.Text = "    "
        Me.Label3.Visible = False
        '
        'Labelcount1
        '
        Me.Labelcount1.BackColor = System.Drawing.Color.Transparent
        Me.Labelcount1.ForeColor = System.Drawing.Color.Black
        Me.Labelcount1.Location = New System.Drawing.Point(6, 665)
        Me.Labelcount1.Name = "Labelcount1"
        Me.Labelcount1.Size = New System.Drawing.Size(30, 24)
        Me.Labelcount1.TabIndex = 961
        Me.Labelcount1.Text = "    "
        Me.Labelcount1.Visible = False
        '
        'txtA01
        '
        Me.txtA01.Location = New System.Drawing.Point(106, 762)
        Me.txtA01.Name = "txtA01"
        Me.txtA01.Size = New System.Drawing.Size(88, 22)
        Me.txtA01.TabIndex = 956
        Me.txtA01.TabStop = False
        Me.txtA01.Visible = False
        '
        'EZC04N
        '
        Me.EZC04N.DataPropertyName = "EZC04N"
        Me.EZC04N.HeaderText = "EzTooL商品分類"
        Me.EZC04N.Name = "EZC04N"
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
        'Button1
        '
        Me.Button1.BackgroundImage = Global.SeltaLor.My.Resources.Resources.black_icon2
        Me.Button1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Button1.FlatAppearance.BorderSize = 0
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(462, 23)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(76, 35)
        Me.Button1.TabIndex = 947
        Me.Button1.Text = "去除"
        Me.Button1.UseVisualStyleBackColor = True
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
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.LinkLabel4)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.LinkLabel3)
        Me.GroupBox2.Controls.Add(Me.Panel22)
        Me.GroupBox2.Controls.Add(Me.TxtC01ref)
        Me.GroupBox2.Controls.Add(Me.Panel2)
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Controls.Add(Me.btnUpdate)
        Me.GroupBox2.Controls.Add(Me.Labelcount)
        Me.GroupBox2.Controls.Add(Me.DataGridView4)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(3, 112)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1002, 611)
        Me.GroupBox2.TabIndex = 959
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "XXXXXXXXXXXXXXX"
        '
        'LinkLabel4
        '
        Me.LinkLabel4.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel4.ForeColor = System.Drawing.Color.DarkRed
        Me.LinkLabel4.LinkColor = System.Drawing.Color.DarkRed
        Me.LinkLabel4.Location = New System.Drawing.Point(65, 31)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(196, 20)
        Me.LinkLabel4.TabIndex = 946
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Text = "去除商品名稱內的廣告詞"
        Me.LinkLabel4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LinkLabel3
        '
        Me.LinkLabel3.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel3.ForeColor = System.Drawing.Color.Black
        Me.LinkLabel3.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LinkLabel3.Location = New System.Drawing.Point(577, 42)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(106, 20)
        Me.LinkLabel3.TabIndex = 945
        Me.LinkLabel3.Visible = False
        '
        'Panel22
        '
        Me.Panel22.BackColor = System.Drawing.Color.Transparent
        Me.Panel22.Controls.Add(Me.ProgressBar2)
        Me.Panel22.Controls.Add(Me.LabList2)
        Me.Panel22.Controls.Add(Me.Label5)
        Me.Panel22.Controls.Add(Me.LabList1)
        Me.Panel22.Location = New System.Drawing.Point(358, 290)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(319, 67)
        Me.Panel22.TabIndex = 933
        Me.Panel22.Visible = False
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(13, 37)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(298, 23)
        Me.ProgressBar2.TabIndex = 0
        '
        'LabList2
        '
        Me.LabList2.BackColor = System.Drawing.Color.Transparent
        Me.LabList2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.LabList2.ForeColor = System.Drawing.Color.Black
        Me.LabList2.Location = New System.Drawing.Point(140, 15)
        Me.LabList2.Name = "LabList2"
        Me.LabList2.Size = New System.Drawing.Size(59, 23)
        Me.LabList2.TabIndex = 129
        Me.LabList2.Text = "0"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(93, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 23)
        Me.Label5.TabIndex = 128
        Me.Label5.Text = "/"
        '
        'LabList1
        '
        Me.LabList1.BackColor = System.Drawing.Color.Transparent
        Me.LabList1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.LabList1.ForeColor = System.Drawing.Color.Black
        Me.LabList1.Location = New System.Drawing.Point(16, 13)
        Me.LabList1.Name = "LabList1"
        Me.LabList1.Size = New System.Drawing.Size(65, 23)
        Me.LabList1.TabIndex = 127
        Me.LabList1.Text = "0"
        '
        'TxtC01ref
        '
        Me.TxtC01ref.ForeColor = System.Drawing.Color.Black
        Me.TxtC01ref.Location = New System.Drawing.Point(267, 31)
        Me.TxtC01ref.Name = "TxtC01ref"
        Me.TxtC01ref.Size = New System.Drawing.Size(192, 22)
        Me.TxtC01ref.TabIndex = 390
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.ProgressBar1)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.Label11)
        Me.Panel2.Location = New System.Drawing.Point(358, 204)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(319, 67)
        Me.Panel2.TabIndex = 387
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(13, 37)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(298, 23)
        Me.ProgressBar1.TabIndex = 0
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
        'CheckBox1
        '
        Me.CheckBox1.ForeColor = System.Drawing.Color.Black
        Me.CheckBox1.Location = New System.Drawing.Point(6, 32)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(72, 20)
        Me.CheckBox1.TabIndex = 375
        Me.CheckBox1.TabStop = False
        Me.CheckBox1.Text = "全選"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'btnUpdate
        '
        Me.btnUpdate.BackgroundImage = Global.SeltaLor.My.Resources.Resources.black_icon2
        Me.btnUpdate.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnUpdate.FlatAppearance.BorderSize = 0
        Me.btnUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdate.ForeColor = System.Drawing.Color.Black
        Me.btnUpdate.Location = New System.Drawing.Point(842, 21)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(154, 37)
        Me.btnUpdate.TabIndex = 195
        Me.btnUpdate.Text = "匯入EzTooL"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'Labelcount
        '
        Me.Labelcount.ForeColor = System.Drawing.Color.Black
        Me.Labelcount.Location = New System.Drawing.Point(689, 31)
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
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView4.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView4.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.DataGridView4.Location = New System.Drawing.Point(0, 65)
        Me.DataGridView4.MultiSelect = False
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.RowTemplate.Height = 24
        Me.DataGridView4.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView4.Size = New System.Drawing.Size(996, 536)
        Me.DataGridView4.TabIndex = 190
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
        'ComboType
        '
        Me.ComboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboType.FormattingEnabled = True
        Me.ComboType.Location = New System.Drawing.Point(9, 56)
        Me.ComboType.Name = "ComboType"
        Me.ComboType.Size = New System.Drawing.Size(278, 24)
        Me.ComboType.TabIndex = 953
        '
        'CheckBox2
        '
        Me.CheckBox2.ForeColor = System.Drawing.Color.Black
        Me.CheckBox2.Location = New System.Drawing.Point(6, 85)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(288, 20)
        Me.CheckBox2.TabIndex = 935
        Me.CheckBox2.TabStop = False
        Me.CheckBox2.Text = "商品代碼代入蝦皮【商品選項貨號】"
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Visible = False
        '
        'TextA01
        '
        Me.TextA01.Location = New System.Drawing.Point(636, 785)
        Me.TextA01.Name = "TextA01"
        Me.TextA01.Size = New System.Drawing.Size(157, 22)
        Me.TextA01.TabIndex = 958
        Me.TextA01.TabStop = False
        Me.TextA01.Visible = False
        '
        'txtPhoto
        '
        Me.txtPhoto.Location = New System.Drawing.Point(338, 745)
        Me.txtPhoto.Name = "txtPhoto"
        Me.txtPhoto.Size = New System.Drawing.Size(404, 22)
        Me.txtPhoto.TabIndex = 955
        Me.txtPhoto.TabStop = False
        Me.txtPhoto.Visible = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(575, 785)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(55, 23)
        Me.Label9.TabIndex = 957
        Me.Label9.Text = "代號"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.Visible = False
        '
        'TxtC31
        '
        Me.TxtC31.Location = New System.Drawing.Point(213, 736)
        Me.TxtC31.Name = "TxtC31"
        Me.TxtC31.Size = New System.Drawing.Size(67, 22)
        Me.TxtC31.TabIndex = 954
        Me.TxtC31.TabStop = False
        Me.TxtC31.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.ForeColor = System.Drawing.Color.DarkRed
        Me.LinkLabel1.LinkColor = System.Drawing.Color.DarkRed
        Me.LinkLabel1.Location = New System.Drawing.Point(6, 29)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(281, 20)
        Me.LinkLabel1.TabIndex = 954
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "商品代碼編碼( 第一次使用請務必點擊 )"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.LinkLabel1)
        Me.GroupBox3.Controls.Add(Me.ComboType)
        Me.GroupBox3.Controls.Add(Me.CheckBox2)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(300, 107)
        Me.GroupBox3.TabIndex = 963
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "第1步: 選擇商品代碼的處理方式"
        '
        'frmItemAddshopee2_V2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(1014, 735)
        Me.Controls.Add(Me.LinkLabel2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Labelcount1)
        Me.Controls.Add(Me.LinkLabel6)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtA01)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TextA01)
        Me.Controls.Add(Me.txtPhoto)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtC31)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmItemAddshopee2_V2"
        Me.Text = "frmItemAddshopee2_V2"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel22.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
