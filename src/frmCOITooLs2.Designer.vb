<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCOITooLs2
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadioVV = New System.Windows.Forms.RadioButton()
        Me.RadioAA = New System.Windows.Forms.RadioButton()
        Me.RadioV = New System.Windows.Forms.RadioButton()
        Me.RadioA = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.RadioVV)
        Me.GroupBox1.Controls.Add(Me.RadioAA)
        Me.GroupBox1.Controls.Add(Me.RadioV)
        Me.GroupBox1.Controls.Add(Me.RadioA)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(330, 156)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "存檔方式"
        '
        'RadioVV
        '
        Me.RadioVV.AutoSize = True
        Me.RadioVV.Location = New System.Drawing.Point(16, 120)
        Me.RadioVV.Name = "RadioVV"
        Me.RadioVV.Size = New System.Drawing.Size(254, 22)
        Me.RadioVV.TabIndex = 3
        Me.RadioVV.Text = "只有勾選的資料 → 轉成報價單"
        Me.RadioVV.UseVisualStyleBackColor = True
        '
        'RadioAA
        '
        Me.RadioAA.AutoSize = True
        Me.RadioAA.Location = New System.Drawing.Point(16, 89)
        Me.RadioAA.Name = "RadioAA"
        Me.RadioAA.Size = New System.Drawing.Size(206, 22)
        Me.RadioAA.TabIndex = 2
        Me.RadioAA.Text = "全部資料 → 轉成報價單"
        Me.RadioAA.UseVisualStyleBackColor = True
        '
        'RadioV
        '
        Me.RadioV.AutoSize = True
        Me.RadioV.Location = New System.Drawing.Point(16, 58)
        Me.RadioV.Name = "RadioV"
        Me.RadioV.Size = New System.Drawing.Size(238, 22)
        Me.RadioV.TabIndex = 1
        Me.RadioV.Text = "只有勾選的資料 → 轉成訂單"
        Me.RadioV.UseVisualStyleBackColor = True
        '
        'RadioA
        '
        Me.RadioA.AutoSize = True
        Me.RadioA.Checked = True
        Me.RadioA.Location = New System.Drawing.Point(16, 27)
        Me.RadioA.Name = "RadioA"
        Me.RadioA.Size = New System.Drawing.Size(190, 22)
        Me.RadioA.TabIndex = 0
        Me.RadioA.TabStop = True
        Me.RadioA.Text = "全部資料 → 轉成訂單"
        Me.RadioA.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.BackgroundImage = My.Resources.Resources.gray_icon
        Me.btnOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnOK.FlatAppearance.BorderSize = 0
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.Color.Black
        Me.btnOK.Location = New System.Drawing.Point(158, 172)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(89, 43)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "確定存檔"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.BackgroundImage = My.Resources.Resources.gray_icon
        Me.btnCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCancel.FlatAppearance.BorderSize = 0
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.Black
        Me.btnCancel.Location = New System.Drawing.Point(253, 172)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(89, 43)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmCOITooLs2
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.Ez_Invtry1
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(354, 224)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCOITooLs2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "匯入存檔"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents RadioVV As RadioButton
    Friend WithEvents RadioAA As RadioButton
    Friend WithEvents RadioV As RadioButton
    Friend WithEvents RadioA As RadioButton
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
