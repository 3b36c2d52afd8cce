<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmItemQuest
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CheckBoxSHO_H = New System.Windows.Forms.CheckBox()
        Me.ckStore = New System.Windows.Forms.CheckBox()
        Me.lblOut = New System.Windows.Forms.Label()
        Me.linkToExcel = New System.Windows.Forms.LinkLabel()
        Me.lblimg = New System.Windows.Forms.Label()
        Me.ComboC35 = New System.Windows.Forms.ComboBox()
        Me.ComboC137 = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.G1Image = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Panelx = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox2X = New System.Windows.Forms.TextBox()
        Me.TextBox1X = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComboBox1X = New System.Windows.Forms.ComboBox()
        Me.Labelshow1 = New System.Windows.Forms.Label()
        Me.lblcount = New System.Windows.Forms.Label()
        Me.ComboBox_ckStore = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.myRS = New System.Windows.Forms.BindingSource(Me.components)
        Me.TxtC30 = New System.Windows.Forms.TextBox()
        Me.TxtC01 = New System.Windows.Forms.TextBox()
        Me.ComboC04 = New System.Windows.Forms.ComboBox()
        Me.TxtC02 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.LinkLabelC = New System.Windows.Forms.LinkLabel()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panelx.SuspendLayout()
        CType(Me.myRS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(226, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(19, 23)
        Me.Label5.TabIndex = 433
        Me.Label5.Text = "~"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(740, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(46, 23)
        Me.Label10.TabIndex = 935
        Me.Label10.Text = "狀態"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBoxSHO_H
        '
        Me.CheckBoxSHO_H.BackColor = System.Drawing.Color.Transparent
        Me.CheckBoxSHO_H.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.CheckBoxSHO_H.ForeColor = System.Drawing.Color.Black
        Me.CheckBoxSHO_H.Location = New System.Drawing.Point(606, 76)
        Me.CheckBoxSHO_H.Name = "CheckBoxSHO_H"
        Me.CheckBoxSHO_H.Size = New System.Drawing.Size(109, 22)
        Me.CheckBoxSHO_H.TabIndex = 934
        Me.CheckBoxSHO_H.TabStop = False
        Me.CheckBoxSHO_H.Text = "各據點狀況"
        Me.CheckBoxSHO_H.UseVisualStyleBackColor = False
        '
        'ckStore
        '
        Me.ckStore.BackColor = System.Drawing.Color.Transparent
        Me.ckStore.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.ckStore.ForeColor = System.Drawing.Color.Black
        Me.ckStore.Location = New System.Drawing.Point(725, 76)
        Me.ckStore.Name = "ckStore"
        Me.ckStore.Size = New System.Drawing.Size(91, 22)
        Me.ckStore.TabIndex = 933
        Me.ckStore.TabStop = False
        Me.ckStore.UseVisualStyleBackColor = False
        '
        'lblOut
        '
        Me.lblOut.BackColor = System.Drawing.Color.Transparent
        Me.lblOut.ForeColor = System.Drawing.Color.Black
        Me.lblOut.Location = New System.Drawing.Point(333, 249)
        Me.lblOut.Name = "lblOut"
        Me.lblOut.Size = New System.Drawing.Size(124, 19)
        Me.lblOut.TabIndex = 932
        Me.lblOut.Text = "資料匯出中..."
        Me.lblOut.Visible = False
        '
        'linkToExcel
        '
        Me.linkToExcel.BackColor = System.Drawing.Color.Transparent
        Me.linkToExcel.ForeColor = System.Drawing.Color.Black
        Me.linkToExcel.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.linkToExcel.Location = New System.Drawing.Point(12, 78)
        Me.linkToExcel.Name = "linkToExcel"
        Me.linkToExcel.Size = New System.Drawing.Size(59, 20)
        Me.linkToExcel.TabIndex = 931
        Me.linkToExcel.TabStop = True
        Me.linkToExcel.Text = "匯出"
        Me.linkToExcel.Visible = False
        '
        'lblimg
        '
        Me.lblimg.BackColor = System.Drawing.Color.Transparent
        Me.lblimg.ForeColor = System.Drawing.Color.Black
        Me.lblimg.Location = New System.Drawing.Point(333, 277)
        Me.lblimg.Name = "lblimg"
        Me.lblimg.Size = New System.Drawing.Size(124, 19)
        Me.lblimg.TabIndex = 930
        Me.lblimg.Text = "圖片讀取中..."
        Me.lblimg.Visible = False
        '
        'ComboC35
        '
        Me.ComboC35.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC35.ForeColor = System.Drawing.Color.Black
        Me.ComboC35.FormattingEnabled = True
        Me.ComboC35.Location = New System.Drawing.Point(787, 11)
        Me.ComboC35.Name = "ComboC35"
        Me.ComboC35.Size = New System.Drawing.Size(79, 24)
        Me.ComboC35.TabIndex = 929
        '
        'ComboC137
        '
        Me.ComboC137.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC137.ForeColor = System.Drawing.Color.Black
        Me.ComboC137.FormattingEnabled = True
        Me.ComboC137.Location = New System.Drawing.Point(766, 42)
        Me.ComboC137.Name = "ComboC137"
        Me.ComboC137.Size = New System.Drawing.Size(99, 24)
        Me.ComboC137.TabIndex = 928
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(717, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(46, 23)
        Me.Label7.TabIndex = 927
        Me.Label7.Text = "排序"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.G1Image})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.Location = New System.Drawing.Point(5, 135)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(300, 256)
        Me.DataGridView1.TabIndex = 921
        '
        'G1Image
        '
        Me.G1Image.HeaderText = "G1Image"
        Me.G1Image.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Stretch
        Me.G1Image.Name = "G1Image"
        Me.G1Image.ReadOnly = True
        '
        'Panelx
        '
        Me.Panelx.BackColor = System.Drawing.Color.Transparent
        Me.Panelx.Controls.Add(Me.Label5)
        Me.Panelx.Controls.Add(Me.Label4)
        Me.Panelx.Controls.Add(Me.TextBox2X)
        Me.Panelx.Controls.Add(Me.TextBox1X)
        Me.Panelx.Controls.Add(Me.Label6)
        Me.Panelx.Controls.Add(Me.ComboBox1X)
        Me.Panelx.ForeColor = System.Drawing.Color.Black
        Me.Panelx.Location = New System.Drawing.Point(328, 38)
        Me.Panelx.Name = "Panelx"
        Me.Panelx.Size = New System.Drawing.Size(354, 35)
        Me.Panelx.TabIndex = 925
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(311, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(31, 23)
        Me.Label4.TabIndex = 432
        Me.Label4.Text = "<┘"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TextBox2X
        '
        Me.TextBox2X.Location = New System.Drawing.Point(251, 6)
        Me.TextBox2X.Name = "TextBox2X"
        Me.TextBox2X.Size = New System.Drawing.Size(55, 22)
        Me.TextBox2X.TabIndex = 178
        '
        'TextBox1X
        '
        Me.TextBox1X.Location = New System.Drawing.Point(166, 6)
        Me.TextBox1X.Name = "TextBox1X"
        Me.TextBox1X.Size = New System.Drawing.Size(55, 22)
        Me.TextBox1X.TabIndex = 177
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(16, 7)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 23)
        Me.Label6.TabIndex = 432
        Me.Label6.Text = "規格"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBox1X
        '
        Me.ComboBox1X.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1X.FormattingEnabled = True
        Me.ComboBox1X.Location = New System.Drawing.Point(64, 5)
        Me.ComboBox1X.Name = "ComboBox1X"
        Me.ComboBox1X.Size = New System.Drawing.Size(99, 24)
        Me.ComboBox1X.TabIndex = 170
        '
        'Labelshow1
        '
        Me.Labelshow1.BackColor = System.Drawing.Color.Transparent
        Me.Labelshow1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Labelshow1.ForeColor = System.Drawing.Color.DarkRed
        Me.Labelshow1.Location = New System.Drawing.Point(2, 108)
        Me.Labelshow1.Name = "Labelshow1"
        Me.Labelshow1.Size = New System.Drawing.Size(238, 20)
        Me.Labelshow1.TabIndex = 926
        Me.Labelshow1.Text = "任意列快擊2下，回主畫面"
        Me.Labelshow1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblcount
        '
        Me.lblcount.BackColor = System.Drawing.Color.Transparent
        Me.lblcount.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcount.ForeColor = System.Drawing.Color.Black
        Me.lblcount.Location = New System.Drawing.Point(474, 108)
        Me.lblcount.Name = "lblcount"
        Me.lblcount.Size = New System.Drawing.Size(386, 20)
        Me.lblcount.TabIndex = 924
        Me.lblcount.Text = "有效商品總數0筆；查詢資料0筆"
        Me.lblcount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBox_ckStore
        '
        Me.ComboBox_ckStore.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_ckStore.ForeColor = System.Drawing.Color.Black
        Me.ComboBox_ckStore.FormattingEnabled = True
        Me.ComboBox_ckStore.Location = New System.Drawing.Point(743, 75)
        Me.ComboBox_ckStore.Name = "ComboBox_ckStore"
        Me.ComboBox_ckStore.Size = New System.Drawing.Size(122, 24)
        Me.ComboBox_ckStore.TabIndex = 936
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(92, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(492, 24)
        Me.Label3.TabIndex = 923
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtC30
        '
        Me.TxtC30.ForeColor = System.Drawing.Color.Black
        Me.TxtC30.Location = New System.Drawing.Point(606, 12)
        Me.TxtC30.Name = "TxtC30"
        Me.TxtC30.Size = New System.Drawing.Size(129, 22)
        Me.TxtC30.TabIndex = 918
        '
        'TxtC01
        '
        Me.TxtC01.ForeColor = System.Drawing.Color.Black
        Me.TxtC01.Location = New System.Drawing.Point(348, 12)
        Me.TxtC01.Name = "TxtC01"
        Me.TxtC01.Size = New System.Drawing.Size(179, 22)
        Me.TxtC01.TabIndex = 917
        '
        'ComboC04
        '
        Me.ComboC04.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC04.ForeColor = System.Drawing.Color.Black
        Me.ComboC04.FormattingEnabled = True
        Me.ComboC04.Location = New System.Drawing.Point(95, 11)
        Me.ComboC04.Name = "ComboC04"
        Me.ComboC04.Size = New System.Drawing.Size(158, 24)
        Me.ComboC04.TabIndex = 914
        '
        'TxtC02
        '
        Me.TxtC02.ForeColor = System.Drawing.Color.Black
        Me.TxtC02.Location = New System.Drawing.Point(95, 43)
        Me.TxtC02.Name = "TxtC02"
        Me.TxtC02.Size = New System.Drawing.Size(158, 22)
        Me.TxtC02.TabIndex = 919
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(531, 12)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(67, 23)
        Me.Label9.TabIndex = 915
        Me.Label9.Text = "條碼<┘"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(7, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 23)
        Me.Label2.TabIndex = 922
        Me.Label2.Text = "廠商"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(7, 12)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 23)
        Me.Label8.TabIndex = 913
        Me.Label8.Text = "商品類別"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(254, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 23)
        Me.Label1.TabIndex = 916
        Me.Label1.Text = "關鍵字<┘"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.Black
        Me.CheckBox1.Location = New System.Drawing.Point(214, 417)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(102, 23)
        Me.CheckBox1.TabIndex = 920
        Me.CheckBox1.Text = "讀取圖片"
        Me.CheckBox1.UseVisualStyleBackColor = False
        Me.CheckBox1.Visible = False
        '
        'LinkLabelC
        '
        Me.LinkLabelC.AutoSize = True
        Me.LinkLabelC.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabelC.LinkColor = System.Drawing.Color.Navy
        Me.LinkLabelC.Location = New System.Drawing.Point(306, 111)
        Me.LinkLabelC.Name = "LinkLabelC"
        Me.LinkLabelC.Size = New System.Drawing.Size(72, 16)
        Me.LinkLabelC.TabIndex = 937
        Me.LinkLabelC.TabStop = True
        Me.LinkLabelC.Text = "組合商品"
        Me.LinkLabelC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmItemQuest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(870, 568)
        Me.Controls.Add(Me.LinkLabelC)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.CheckBoxSHO_H)
        Me.Controls.Add(Me.lblOut)
        Me.Controls.Add(Me.linkToExcel)
        Me.Controls.Add(Me.lblimg)
        Me.Controls.Add(Me.ComboC35)
        Me.Controls.Add(Me.ComboC137)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.DataGridView1)
        Me.Controls.Add(Me.Panelx)
        Me.Controls.Add(Me.Labelshow1)
        Me.Controls.Add(Me.lblcount)
        Me.Controls.Add(Me.ComboBox_ckStore)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtC30)
        Me.Controls.Add(Me.TxtC01)
        Me.Controls.Add(Me.ComboC04)
        Me.Controls.Add(Me.TxtC02)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.ckStore)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmItemQuest"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmItemQuest"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panelx.ResumeLayout(False)
        Me.Panelx.PerformLayout()
        CType(Me.myRS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxSHO_H As System.Windows.Forms.CheckBox
    Friend WithEvents ckStore As System.Windows.Forms.CheckBox
    Friend WithEvents lblOut As System.Windows.Forms.Label
    Friend WithEvents linkToExcel As System.Windows.Forms.LinkLabel
    Friend WithEvents lblimg As System.Windows.Forms.Label
    Friend WithEvents ComboC35 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboC137 As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents G1Image As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Panelx As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox2X As System.Windows.Forms.TextBox
    Friend WithEvents TextBox1X As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1X As System.Windows.Forms.ComboBox
    Friend WithEvents Labelshow1 As System.Windows.Forms.Label
    Friend WithEvents lblcount As System.Windows.Forms.Label
    Friend WithEvents ComboBox_ckStore As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents myRS As System.Windows.Forms.BindingSource
    Friend WithEvents TxtC30 As System.Windows.Forms.TextBox
    Friend WithEvents TxtC01 As System.Windows.Forms.TextBox
    Friend WithEvents ComboC04 As System.Windows.Forms.ComboBox
    Friend WithEvents TxtC02 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabelC As System.Windows.Forms.LinkLabel
End Class
