<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustOrderSet2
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabFlag = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtA02 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboC01 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboC01B = New System.Windows.Forms.ComboBox()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(2, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 28)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "轉入類型"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabFlag
        '
        Me.LabFlag.BackColor = System.Drawing.Color.Transparent
        Me.LabFlag.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabFlag.ForeColor = System.Drawing.Color.MediumBlue
        Me.LabFlag.Location = New System.Drawing.Point(114, 9)
        Me.LabFlag.Name = "LabFlag"
        Me.LabFlag.Size = New System.Drawing.Size(290, 28)
        Me.LabFlag.TabIndex = 11
        Me.LabFlag.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(2, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 28)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "來源文字"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtA02
        '
        Me.TxtA02.Location = New System.Drawing.Point(114, 44)
        Me.TxtA02.MaxLength = 100
        Me.TxtA02.Name = "TxtA02"
        Me.TxtA02.Size = New System.Drawing.Size(290, 22)
        Me.TxtA02.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(2, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 28)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "付款方式"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboC01
        '
        Me.ComboC01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC01.FormattingEnabled = True
        Me.ComboC01.Location = New System.Drawing.Point(114, 76)
        Me.ComboC01.Name = "ComboC01"
        Me.ComboC01.Size = New System.Drawing.Size(290, 24)
        Me.ComboC01.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(2, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 28)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "貨運方式"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Visible = False
        '
        'ComboC01B
        '
        Me.ComboC01B.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC01B.FormattingEnabled = True
        Me.ComboC01B.Location = New System.Drawing.Point(114, 108)
        Me.ComboC01B.Name = "ComboC01B"
        Me.ComboC01B.Size = New System.Drawing.Size(290, 24)
        Me.ComboC01B.TabIndex = 2
        Me.ComboC01B.Visible = False
        '
        'btnsave
        '
        Me.btnsave.BackgroundImage = My.Resources.Resources.gray_icon
        Me.btnsave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnsave.FlatAppearance.BorderSize = 0
        Me.btnsave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsave.ForeColor = System.Drawing.Color.Black
        Me.btnsave.Location = New System.Drawing.Point(220, 146)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(89, 43)
        Me.btnsave.TabIndex = 3
        Me.btnsave.Text = "存檔"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.BackgroundImage = My.Resources.Resources.gray_icon
        Me.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Black
        Me.btnClose.Location = New System.Drawing.Point(315, 146)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(89, 43)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "關閉"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmCustOrderSet2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Ez_Invtry1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(416, 198)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.ComboC01B)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboC01)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtA02)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LabFlag)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustOrderSet2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "來源方式對應設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents LabFlag As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents TxtA02 As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ComboC01 As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents ComboC01B As ComboBox
    Friend WithEvents btnsave As Button
    Friend WithEvents btnClose As Button
End Class
