<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMenu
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboShop = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboType = New System.Windows.Forms.ComboBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnItemQuest = New System.Windows.Forms.Button()
        Me.btnPhraseTBA014 = New System.Windows.Forms.Button()
        Me.btnPhraseTBB009AC = New System.Windows.Forms.Button()
        Me.btnGetHelp = New System.Windows.Forms.Button()
        Me.btnLoadImage = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnCustOrderSet = New System.Windows.Forms.Button()
        Me.btnCustOrderSet4 = New System.Windows.Forms.Button()
        Me.btnCustOrderSet5 = New System.Windows.Forms.Button()
        Me.btnHelpDB = New System.Windows.Forms.Button()
        Me.btnHelpDBB = New System.Windows.Forms.Button()
        Me.btnItemGroup = New System.Windows.Forms.Button()
        Me.btnCustOrderInput2 = New System.Windows.Forms.Button()
        Me.btnMomo = New System.Windows.Forms.Button()
        Me.btnMomo1 = New System.Windows.Forms.Button()
        Me.btnShopeeAPI = New System.Windows.Forms.Button()
        Me.btnShopeeAPIV2 = New System.Windows.Forms.Button()
        Me.btnShopeeItemEz = New System.Windows.Forms.Button()
        Me.btnItemAddshopee4 = New System.Windows.Forms.Button()
        Me.btnItemAddplatform = New System.Windows.Forms.Button()
        Me.btnItemAddshopee2 = New System.Windows.Forms.Button()
        Me.btnCustOrderInput = New System.Windows.Forms.Button()
        Me.LabMsg = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.ComboShop)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.ComboType)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(560, 64)
        Me.Panel1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "商店"
        '
        'ComboShop
        '
        Me.ComboShop.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboShop.Location = New System.Drawing.Point(80, 8)
        Me.ComboShop.Name = "ComboShop"
        Me.ComboShop.Size = New System.Drawing.Size(260, 20)
        Me.ComboShop.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "匯入類型"
        '
        'ComboType
        '
        Me.ComboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboType.Location = New System.Drawing.Point(80, 34)
        Me.ComboType.Name = "ComboType"
        Me.ComboType.Size = New System.Drawing.Size(260, 20)
        Me.ComboType.TabIndex = 3
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.btnItemQuest)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnPhraseTBA014)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnPhraseTBB009AC)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnGetHelp)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnLoadImage)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnHelp)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnCustOrderSet)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnCustOrderSet4)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnCustOrderSet5)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnHelpDB)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnHelpDBB)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnItemGroup)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnCustOrderInput2)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnMomo)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnMomo1)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnShopeeAPI)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnShopeeAPIV2)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnShopeeItemEz)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnItemAddshopee4)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnItemAddplatform)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnItemAddshopee2)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnCustOrderInput)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 64)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Padding = New System.Windows.Forms.Padding(8)
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(560, 334)
        Me.FlowLayoutPanel1.TabIndex = 1
        '
        'btnItemQuest
        '
        Me.btnItemQuest.Name = "btnItemQuest"
        Me.btnItemQuest.Size = New System.Drawing.Size(120, 40)
        Me.btnItemQuest.TabIndex = 0
        Me.btnItemQuest.Text = "商品查詢"
        Me.btnItemQuest.UseVisualStyleBackColor = True
        '
        'btnPhraseTBA014
        '
        Me.btnPhraseTBA014.Name = "btnPhraseTBA014"
        Me.btnPhraseTBA014.Size = New System.Drawing.Size(120, 40)
        Me.btnPhraseTBA014.TabIndex = 1
        Me.btnPhraseTBA014.Text = "商品分類"
        Me.btnPhraseTBA014.UseVisualStyleBackColor = True
        '
        'btnPhraseTBB009AC
        '
        Me.btnPhraseTBB009AC.Name = "btnPhraseTBB009AC"
        Me.btnPhraseTBB009AC.Size = New System.Drawing.Size(120, 40)
        Me.btnPhraseTBB009AC.TabIndex = 2
        Me.btnPhraseTBB009AC.Text = "付款方式"
        Me.btnPhraseTBB009AC.UseVisualStyleBackColor = True
        '
        'btnGetHelp
        '
        Me.btnGetHelp.Name = "btnGetHelp"
        Me.btnGetHelp.Size = New System.Drawing.Size(120, 40)
        Me.btnGetHelp.TabIndex = 3
        Me.btnGetHelp.Text = "人員查詢"
        Me.btnGetHelp.UseVisualStyleBackColor = True
        '
        'btnLoadImage
        '
        Me.btnLoadImage.Name = "btnLoadImage"
        Me.btnLoadImage.Size = New System.Drawing.Size(120, 40)
        Me.btnLoadImage.TabIndex = 4
        Me.btnLoadImage.Text = "檢視圖片"
        Me.btnLoadImage.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(120, 40)
        Me.btnHelp.TabIndex = 5
        Me.btnHelp.Text = "教學說明"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnCustOrderSet
        '
        Me.btnCustOrderSet.Name = "btnCustOrderSet"
        Me.btnCustOrderSet.Size = New System.Drawing.Size(120, 40)
        Me.btnCustOrderSet.TabIndex = 6
        Me.btnCustOrderSet.Text = "自訂欄位順序"
        Me.btnCustOrderSet.UseVisualStyleBackColor = True
        '
        'btnCustOrderSet4
        '
        Me.btnCustOrderSet4.Name = "btnCustOrderSet4"
        Me.btnCustOrderSet4.Size = New System.Drawing.Size(120, 40)
        Me.btnCustOrderSet4.TabIndex = 7
        Me.btnCustOrderSet4.Text = "訂單助手設定"
        Me.btnCustOrderSet4.UseVisualStyleBackColor = True
        '
        'btnCustOrderSet5
        '
        Me.btnCustOrderSet5.Name = "btnCustOrderSet5"
        Me.btnCustOrderSet5.Size = New System.Drawing.Size(120, 40)
        Me.btnCustOrderSet5.TabIndex = 8
        Me.btnCustOrderSet5.Text = "庫存助手設定"
        Me.btnCustOrderSet5.UseVisualStyleBackColor = True
        '
        'btnHelpDB
        '
        Me.btnHelpDB.Name = "btnHelpDB"
        Me.btnHelpDB.Size = New System.Drawing.Size(120, 40)
        Me.btnHelpDB.TabIndex = 9
        Me.btnHelpDB.Text = "訂單助手異常紀錄"
        Me.btnHelpDB.UseVisualStyleBackColor = True
        '
        'btnHelpDBB
        '
        Me.btnHelpDBB.Name = "btnHelpDBB"
        Me.btnHelpDBB.Size = New System.Drawing.Size(120, 40)
        Me.btnHelpDBB.TabIndex = 21
        Me.btnHelpDBB.Text = "庫存助手異常紀錄"
        Me.btnHelpDBB.UseVisualStyleBackColor = True
        '
        'btnItemGroup
        '
        Me.btnItemGroup.Name = "btnItemGroup"
        Me.btnItemGroup.Size = New System.Drawing.Size(120, 40)
        Me.btnItemGroup.TabIndex = 10
        Me.btnItemGroup.Text = "組合商品"
        Me.btnItemGroup.UseVisualStyleBackColor = True
        '
        'btnCustOrderInput2
        '
        Me.btnCustOrderInput2.Name = "btnCustOrderInput2"
        Me.btnCustOrderInput2.Size = New System.Drawing.Size(120, 40)
        Me.btnCustOrderInput2.TabIndex = 11
        Me.btnCustOrderInput2.Text = "舊版Excel匯入"
        Me.btnCustOrderInput2.UseVisualStyleBackColor = True
        '
        'btnMomo
        '
        Me.btnMomo.Name = "btnMomo"
        Me.btnMomo.Size = New System.Drawing.Size(120, 40)
        Me.btnMomo.TabIndex = 12
        Me.btnMomo.Text = "momo API 訂單"
        Me.btnMomo.UseVisualStyleBackColor = True
        '
        'btnMomo1
        '
        Me.btnMomo1.Name = "btnMomo1"
        Me.btnMomo1.Size = New System.Drawing.Size(120, 40)
        Me.btnMomo1.TabIndex = 13
        Me.btnMomo1.Text = "momo API 對帳訂單"
        Me.btnMomo1.UseVisualStyleBackColor = True
        '
        'btnShopeeAPI
        '
        Me.btnShopeeAPI.Name = "btnShopeeAPI"
        Me.btnShopeeAPI.Size = New System.Drawing.Size(120, 40)
        Me.btnShopeeAPI.TabIndex = 14
        Me.btnShopeeAPI.Text = "蝦皮訂單API"
        Me.btnShopeeAPI.UseVisualStyleBackColor = True
        '
        'btnShopeeAPIV2
        '
        Me.btnShopeeAPIV2.Name = "btnShopeeAPIV2"
        Me.btnShopeeAPIV2.Size = New System.Drawing.Size(120, 40)
        Me.btnShopeeAPIV2.TabIndex = 15
        Me.btnShopeeAPIV2.Text = "蝦皮訂單API V2"
        Me.btnShopeeAPIV2.UseVisualStyleBackColor = True
        '
        'btnShopeeItemEz
        '
        Me.btnShopeeItemEz.Name = "btnShopeeItemEz"
        Me.btnShopeeItemEz.Size = New System.Drawing.Size(120, 40)
        Me.btnShopeeItemEz.TabIndex = 16
        Me.btnShopeeItemEz.Text = "蝦皮商品同步"
        Me.btnShopeeItemEz.UseVisualStyleBackColor = True
        '
        'btnItemAddshopee4
        '
        Me.btnItemAddshopee4.Name = "btnItemAddshopee4"
        Me.btnItemAddshopee4.Size = New System.Drawing.Size(120, 40)
        Me.btnItemAddshopee4.TabIndex = 17
        Me.btnItemAddshopee4.Text = "蝦皮商品連結"
        Me.btnItemAddshopee4.UseVisualStyleBackColor = True
        '
        'btnItemAddplatform
        '
        Me.btnItemAddplatform.Name = "btnItemAddplatform"
        Me.btnItemAddplatform.Size = New System.Drawing.Size(120, 40)
        Me.btnItemAddplatform.TabIndex = 18
        Me.btnItemAddplatform.Text = "平台商品建立商品"
        Me.btnItemAddplatform.UseVisualStyleBackColor = True
        '
        'btnItemAddshopee2
        '
        Me.btnItemAddshopee2.Name = "btnItemAddshopee2"
        Me.btnItemAddshopee2.Size = New System.Drawing.Size(120, 40)
        Me.btnItemAddshopee2.TabIndex = 19
        Me.btnItemAddshopee2.Text = "蝦皮商品匯入"
        Me.btnItemAddshopee2.UseVisualStyleBackColor = True
        '
        'btnCustOrderInput
        '
        Me.btnCustOrderInput.Name = "btnCustOrderInput"
        Me.btnCustOrderInput.Size = New System.Drawing.Size(120, 40)
        Me.btnCustOrderInput.TabIndex = 20
        Me.btnCustOrderInput.Text = "Excel訂單匯入"
        Me.btnCustOrderInput.UseVisualStyleBackColor = True
        '
        'LabMsg
        '
        Me.LabMsg.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LabMsg.Location = New System.Drawing.Point(0, 398)
        Me.LabMsg.Name = "LabMsg"
        Me.LabMsg.Size = New System.Drawing.Size(560, 22)
        Me.LabMsg.TabIndex = 2
        '
        'frmMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 420)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.LabMsg)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "frmMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "SeltaLor"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboShop As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboType As System.Windows.Forms.ComboBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnItemQuest As System.Windows.Forms.Button
    Friend WithEvents btnPhraseTBA014 As System.Windows.Forms.Button
    Friend WithEvents btnPhraseTBB009AC As System.Windows.Forms.Button
    Friend WithEvents btnGetHelp As System.Windows.Forms.Button
    Friend WithEvents btnLoadImage As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnCustOrderSet As System.Windows.Forms.Button
    Friend WithEvents btnCustOrderSet4 As System.Windows.Forms.Button
    Friend WithEvents btnCustOrderSet5 As System.Windows.Forms.Button
    Friend WithEvents btnHelpDB As System.Windows.Forms.Button
    Friend WithEvents btnHelpDBB As System.Windows.Forms.Button
    Friend WithEvents btnItemGroup As System.Windows.Forms.Button
    Friend WithEvents btnCustOrderInput2 As System.Windows.Forms.Button
    Friend WithEvents btnMomo As System.Windows.Forms.Button
    Friend WithEvents btnMomo1 As System.Windows.Forms.Button
    Friend WithEvents btnShopeeAPI As System.Windows.Forms.Button
    Friend WithEvents btnShopeeAPIV2 As System.Windows.Forms.Button
    Friend WithEvents btnShopeeItemEz As System.Windows.Forms.Button
    Friend WithEvents btnItemAddshopee4 As System.Windows.Forms.Button
    Friend WithEvents btnItemAddplatform As System.Windows.Forms.Button
    Friend WithEvents btnItemAddshopee2 As System.Windows.Forms.Button
    Friend WithEvents btnCustOrderInput As System.Windows.Forms.Button
    Friend WithEvents LabMsg As System.Windows.Forms.Label
End Class
