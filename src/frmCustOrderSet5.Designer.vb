<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustOrderSet5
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
        Me.Label7 = New System.Windows.Forms.Label
        Me.TxtC02 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TxtA02 = New System.Windows.Forms.TextBox
        Me.LabC = New System.Windows.Forms.Label
        Me.ComboC19 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboC20 = New System.Windows.Forms.ComboBox
        Me.LabC63 = New System.Windows.Forms.Label
        Me.ComboC21 = New System.Windows.Forms.ComboBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.btnsave = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.TxtC22 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.panKey = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtNotLike = New System.Windows.Forms.TextBox
        Me.panKey.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(405, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(74, 24)
        Me.Label7.TabIndex = 1016
        Me.Label7.Text = "商店帳號"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtC02
        '
        Me.TxtC02.Location = New System.Drawing.Point(483, 40)
        Me.TxtC02.Name = "TxtC02"
        Me.TxtC02.Size = New System.Drawing.Size(162, 22)
        Me.TxtC02.TabIndex = 1015
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(2, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(166, 24)
        Me.Label6.TabIndex = 1014
        Me.Label6.Text = "商店 ID"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtA02
        '
        Me.TxtA02.Location = New System.Drawing.Point(172, 40)
        Me.TxtA02.Name = "TxtA02"
        Me.TxtA02.Size = New System.Drawing.Size(167, 22)
        Me.TxtA02.TabIndex = 1013
        '
        'LabC
        '
        Me.LabC.BackColor = System.Drawing.Color.Transparent
        Me.LabC.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabC.ForeColor = System.Drawing.Color.MediumBlue
        Me.LabC.Location = New System.Drawing.Point(128, 403)
        Me.LabC.Name = "LabC"
        Me.LabC.Size = New System.Drawing.Size(170, 24)
        Me.LabC.TabIndex = 1012
        Me.LabC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboC19
        '
        Me.ComboC19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC19.FormattingEnabled = True
        Me.ComboC19.Location = New System.Drawing.Point(172, 9)
        Me.ComboC19.Name = "ComboC19"
        Me.ComboC19.Size = New System.Drawing.Size(167, 24)
        Me.ComboC19.TabIndex = 1003
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(2, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(166, 24)
        Me.Label2.TabIndex = 1002
        Me.Label2.Text = "啟用輔助"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboC20
        '
        Me.ComboC20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC20.FormattingEnabled = True
        Me.ComboC20.Location = New System.Drawing.Point(172, 68)
        Me.ComboC20.Name = "ComboC20"
        Me.ComboC20.Size = New System.Drawing.Size(167, 24)
        Me.ComboC20.TabIndex = 996
        '
        'LabC63
        '
        Me.LabC63.BackColor = System.Drawing.Color.Transparent
        Me.LabC63.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabC63.ForeColor = System.Drawing.Color.Black
        Me.LabC63.Location = New System.Drawing.Point(2, 68)
        Me.LabC63.Name = "LabC63"
        Me.LabC63.Size = New System.Drawing.Size(166, 24)
        Me.LabC63.TabIndex = 997
        Me.LabC63.Text = "依據那個據點的庫存"
        Me.LabC63.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboC21
        '
        Me.ComboC21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboC21.FormattingEnabled = True
        Me.ComboC21.Location = New System.Drawing.Point(172, 98)
        Me.ComboC21.Name = "ComboC21"
        Me.ComboC21.Size = New System.Drawing.Size(167, 24)
        Me.ComboC21.TabIndex = 998
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(39, 98)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(129, 24)
        Me.Label39.TabIndex = 999
        Me.Label39.Text = "依據的數量"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnsave
        '
        Me.btnsave.BackgroundImage = My.Resources.Resources.gray_icon
        Me.btnsave.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnsave.FlatAppearance.BorderSize = 0
        Me.btnsave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnsave.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnsave.ForeColor = System.Drawing.Color.Black
        Me.btnsave.Location = New System.Drawing.Point(484, 384)
        Me.btnsave.Name = "btnsave"
        Me.btnsave.Size = New System.Drawing.Size(89, 43)
        Me.btnsave.TabIndex = 995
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
        Me.btnClose.Location = New System.Drawing.Point(579, 384)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(89, 43)
        Me.btnClose.TabIndex = 994
        Me.btnClose.Text = "關閉"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'TxtC22
        '
        Me.TxtC22.ForeColor = System.Drawing.Color.Black
        Me.TxtC22.Location = New System.Drawing.Point(172, 128)
        Me.TxtC22.Name = "TxtC22"
        Me.TxtC22.Size = New System.Drawing.Size(54, 22)
        Me.TxtC22.TabIndex = 1018
        Me.TxtC22.Text = "100"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(25, 126)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(141, 24)
        Me.Label8.TabIndex = 1019
        Me.Label8.Text = "以上述庫存數量的"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(232, 126)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 24)
        Me.Label9.TabIndex = 1017
        Me.Label9.Text = "%，同步蝦皮庫存。"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panKey
        '
        Me.panKey.BackColor = System.Drawing.Color.Transparent
        Me.panKey.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panKey.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panKey.Controls.Add(Me.Label1)
        Me.panKey.Controls.Add(Me.TxtNotLike)
        Me.panKey.Location = New System.Drawing.Point(32, 156)
        Me.panKey.Name = "panKey"
        Me.panKey.Size = New System.Drawing.Size(437, 271)
        Me.panKey.TabIndex = 1020
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(11, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(409, 56)
        Me.Label1.TabIndex = 961
        Me.Label1.Text = "蝦皮商品名稱內,有以下關鍵字不上傳: 逗點隔開可多條件" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "例如:  預購,中秋節,節日商品。"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TxtNotLike
        '
        Me.TxtNotLike.Font = New System.Drawing.Font("新細明體", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(136, Byte))
        Me.TxtNotLike.Location = New System.Drawing.Point(14, 59)
        Me.TxtNotLike.Multiline = True
        Me.TxtNotLike.Name = "TxtNotLike"
        Me.TxtNotLike.Size = New System.Drawing.Size(406, 201)
        Me.TxtNotLike.TabIndex = 0
        '
        'frmCustOrderSet5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Ez_Invtry1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(677, 436)
        Me.Controls.Add(Me.panKey)
        Me.Controls.Add(Me.TxtC22)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.TxtC02)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.TxtA02)
        Me.Controls.Add(Me.LabC)
        Me.Controls.Add(Me.ComboC19)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboC20)
        Me.Controls.Add(Me.LabC63)
        Me.Controls.Add(Me.ComboC21)
        Me.Controls.Add(Me.Label39)
        Me.Controls.Add(Me.btnsave)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustOrderSet5"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "庫存輔助上傳"
        Me.panKey.ResumeLayout(False)
        Me.panKey.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TxtC02 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TxtA02 As System.Windows.Forms.TextBox
    Friend WithEvents LabC As System.Windows.Forms.Label
    Friend WithEvents ComboC19 As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboC20 As System.Windows.Forms.ComboBox
    Friend WithEvents LabC63 As System.Windows.Forms.Label
    Friend WithEvents ComboC21 As System.Windows.Forms.ComboBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents btnsave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents TxtC22 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents panKey As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtNotLike As System.Windows.Forms.TextBox
End Class
