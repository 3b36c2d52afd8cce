<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class sHelpDB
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
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.G1A01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.G1A02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.G1C01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.G1start_time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.myRS = New System.Windows.Forms.BindingSource(Me.components)
        Me.LinksppoeList = New System.Windows.Forms.LinkLabel()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.myRS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.G1A01, Me.G1A02, Me.G1C01, Me.G1start_time})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.Location = New System.Drawing.Point(0, 33)
        Me.DataGridView1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowTemplate.Height = 24
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(566, 514)
        Me.DataGridView1.TabIndex = 48
        '
        'G1A01
        '
        Me.G1A01.DataPropertyName = "A01"
        Me.G1A01.Frozen = True
        Me.G1A01.HeaderText = "G1A01"
        Me.G1A01.Name = "G1A01"
        Me.G1A01.ReadOnly = True
        '
        'G1A02
        '
        Me.G1A02.DataPropertyName = "A02"
        Me.G1A02.HeaderText = "G1A02"
        Me.G1A02.Name = "G1A02"
        Me.G1A02.ReadOnly = True
        '
        'G1C01
        '
        Me.G1C01.DataPropertyName = "C01"
        Me.G1C01.HeaderText = "G1C01"
        Me.G1C01.Name = "G1C01"
        Me.G1C01.ReadOnly = True
        '
        'G1start_time
        '
        Me.G1start_time.DataPropertyName = "start_time"
        Me.G1start_time.HeaderText = "G1start_time"
        Me.G1start_time.Name = "G1start_time"
        Me.G1start_time.ReadOnly = True
        '
        'LinksppoeList
        '
        Me.LinksppoeList.BackColor = System.Drawing.Color.Transparent
        Me.LinksppoeList.LinkColor = System.Drawing.Color.Navy
        Me.LinksppoeList.Location = New System.Drawing.Point(12, 9)
        Me.LinksppoeList.Name = "LinksppoeList"
        Me.LinksppoeList.Size = New System.Drawing.Size(554, 19)
        Me.LinksppoeList.TabIndex = 996
        Me.LinksppoeList.TabStop = True
        Me.LinksppoeList.Text = "訂單輔助讀取7天內處理紀錄轉出"
        Me.LinksppoeList.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'sHelpDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightGray
        Me.ClientSize = New System.Drawing.Size(984, 561)
        Me.Controls.Add(Me.LinksppoeList)
        Me.Controls.Add(Me.DataGridView1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "sHelpDB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "sHelpDB"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.myRS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents myRS As System.Windows.Forms.BindingSource
    Friend WithEvents G1A01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents G1A02 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents G1C01 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents G1start_time As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LinksppoeList As System.Windows.Forms.LinkLabel
End Class
