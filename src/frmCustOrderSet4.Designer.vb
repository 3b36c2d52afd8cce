<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustOrderSet4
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
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnsave = New System.Windows.Forms.Button()
        Me.ComboC01 = New System.Windows.Forms.ComboBox()
        Me.LabC63 = New System.Windows.Forms.Label()
        Me.ComboC17 = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.ComboC13 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboC11 = New System.Windows.Forms.ComboBox()
        Me.ComboC12 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboC15 = New System.Windows.Forms.ComboBox()
        Me.ComboC14 = New System.Windows.Forms.ComboBox()
        Me.LabelCUS = New System.Windows.Forms.Label()
        Me.TxtC16 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabC = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TxtA02 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TxtC02 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.BackgroundImage = My.Resources.Resources.gray_icon
        Me.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnClose.FlatAppearance.BorderSize = 0
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.ForeColor = System.Drawing.Color.Black
        Me.btnClose.Location = New System.Drawing.Point(529, 222)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(89, 43)
        Me.btnClose.TabIndex = 956
        Me.btnClose.Text = "關閉"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnsave
        '
        Me.btnsave.BackgroundImage = My.Resources.Resources.gray_icon
        Me.btnsave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnsave.FlatAppearance.BorderSize = 0
        Me.btnsave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsave.ForeColor = System.Drawing.Color.Black
        Me.btnsave.Location = New System.Drawing.Point(434, 222)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(89, 43)
        Me.btnsave.TabIndex = 957
        Me.btnsave.Text = "存檔"
        Me.btnsave.UseVisualStyleBackColor = True
        '
        'ComboC01
        '
        Me.ComboC01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC01.FormattingEnabled = True
        Me.ComboC01.Location = New System.Drawing.Point(122, 71)
        Me.ComboC01.Name = "ComboC01"
        Me.ComboC01.Size = New System.Drawing.Size(167, 24)
        Me.ComboC01.TabIndex = 972
        '
        'LabC63
        '
        Me.LabC63.BackColor = System.Drawing.Color.Transparent
        Me.LabC63.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabC63.ForeColor = System.Drawing.Color.Black
        Me.LabC63.Location = New System.Drawing.Point(4, 69)
        Me.LabC63.Name = "LabC63"
        Me.LabC63.Size = New System.Drawing.Size(108, 24)
        Me.LabC63.TabIndex = 973
        Me.LabC63.Text = "轉入訂單據點"
        Me.LabC63.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboC17
        '
        Me.ComboC17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC17.FormattingEnabled = True
        Me.ComboC17.Location = New System.Drawing.Point(122, 101)
        Me.ComboC17.Name = "ComboC17"
        Me.ComboC17.Size = New System.Drawing.Size(167, 24)
        Me.ComboC17.TabIndex = 974
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(44, 101)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(74, 24)
        Me.Label39.TabIndex = 975
        Me.Label39.Text = "打單人員"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboC13
        '
        Me.ComboC13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC13.FormattingEnabled = True
        Me.ComboC13.Location = New System.Drawing.Point(471, 101)
        Me.ComboC13.Name = "ComboC13"
        Me.ComboC13.Size = New System.Drawing.Size(162, 24)
        Me.ComboC13.TabIndex = 976
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(393, 101)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 24)
        Me.Label1.TabIndex = 977
        Me.Label1.Text = "訂單日期"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(5, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(108, 24)
        Me.Label2.TabIndex = 978
        Me.Label2.Text = "啟用輔助"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboC11
        '
        Me.ComboC11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC11.FormattingEnabled = True
        Me.ComboC11.Location = New System.Drawing.Point(123, 12)
        Me.ComboC11.Name = "ComboC11"
        Me.ComboC11.Size = New System.Drawing.Size(167, 24)
        Me.ComboC11.TabIndex = 979
        '
        'ComboC12
        '
        Me.ComboC12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC12.FormattingEnabled = True
        Me.ComboC12.Location = New System.Drawing.Point(122, 130)
        Me.ComboC12.Name = "ComboC12"
        Me.ComboC12.Size = New System.Drawing.Size(167, 24)
        Me.ComboC12.TabIndex = 980
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(4, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(108, 24)
        Me.Label3.TabIndex = 981
        Me.Label3.Text = "蝦皮折扣"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(298, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(169, 24)
        Me.Label4.TabIndex = 982
        Me.Label4.Text = "賣家備註加入訂單備註"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboC15
        '
        Me.ComboC15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC15.FormattingEnabled = True
        Me.ComboC15.Location = New System.Drawing.Point(471, 132)
        Me.ComboC15.Name = "ComboC15"
        Me.ComboC15.Size = New System.Drawing.Size(162, 24)
        Me.ComboC15.TabIndex = 983
        '
        'ComboC14
        '
        Me.ComboC14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC14.FormattingEnabled = True
        Me.ComboC14.Location = New System.Drawing.Point(122, 165)
        Me.ComboC14.Name = "ComboC14"
        Me.ComboC14.Size = New System.Drawing.Size(167, 24)
        Me.ComboC14.TabIndex = 984
        '
        'LabelCUS
        '
        Me.LabelCUS.BackColor = System.Drawing.Color.Transparent
        Me.LabelCUS.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelCUS.ForeColor = System.Drawing.Color.Black
        Me.LabelCUS.Location = New System.Drawing.Point(4, 195)
        Me.LabelCUS.Name = "LabelCUS"
        Me.LabelCUS.Size = New System.Drawing.Size(108, 22)
        Me.LabelCUS.TabIndex = 987
        Me.LabelCUS.Text = "顧客"
        Me.LabelCUS.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelCUS.Visible = False
        '
        'TxtC16
        '
        Me.TxtC16.Location = New System.Drawing.Point(122, 195)
        Me.TxtC16.Name = "TxtC16"
        Me.TxtC16.Size = New System.Drawing.Size(167, 22)
        Me.TxtC16.TabIndex = 986
        Me.TxtC16.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(4, 165)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(108, 24)
        Me.Label5.TabIndex = 988
        Me.Label5.Text = "顧客資料處理"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabC
        '
        Me.LabC.BackColor = System.Drawing.Color.Transparent
        Me.LabC.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabC.ForeColor = System.Drawing.Color.MediumBlue
        Me.LabC.Location = New System.Drawing.Point(116, 220)
        Me.LabC.Name = "LabC"
        Me.LabC.Size = New System.Drawing.Size(170, 24)
        Me.LabC.TabIndex = 989
        Me.LabC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(5, 43)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 22)
        Me.Label6.TabIndex = 991
        Me.Label6.Text = "商店 ID"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtA02
        '
        Me.TxtA02.Location = New System.Drawing.Point(123, 43)
        Me.TxtA02.Name = "TxtA02"
        Me.TxtA02.Size = New System.Drawing.Size(167, 22)
        Me.TxtA02.TabIndex = 990
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(393, 43)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(74, 24)
        Me.Label7.TabIndex = 993
        Me.Label7.Text = "商店帳號"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC02
        '
        Me.TxtC02.Location = New System.Drawing.Point(471, 43)
        Me.TxtC02.Name = "TxtC02"
        Me.TxtC02.Size = New System.Drawing.Size(162, 22)
        Me.TxtC02.TabIndex = 992
        '
        'frmCustOrderSet4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Ez_Invtry
        Me.ClientSize = New System.Drawing.Size(639, 271)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxtC02)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtA02)
        Me.Controls.Add(Me.LabC)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ComboC14)
        Me.Controls.Add(Me.LabelCUS)
        Me.Controls.Add(Me.TxtC16)
        Me.Controls.Add(Me.ComboC15)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboC12)
        Me.Controls.Add(Me.ComboC11)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ComboC13)
        Me.Controls.Add(Me.ComboC01)
        Me.Controls.Add(Me.LabC63)
        Me.Controls.Add(Me.ComboC17)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustOrderSet4"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "訂單輔助讀取"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents ComboC01 As System.Windows.Forms.ComboBox
    Friend WithEvents LabC63 As System.Windows.Forms.Label
    Friend WithEvents ComboC17 As System.Windows.Forms.ComboBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents ComboC13 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboC11 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboC12 As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboC15 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboC14 As System.Windows.Forms.ComboBox
    Friend WithEvents LabelCUS As System.Windows.Forms.Label
    Friend WithEvents TxtC16 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LabC As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtA02 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtC02 As System.Windows.Forms.TextBox
End Class
