''' <summary>
''' 主選單：每個沒有其他畫面開啟的作業，在這裡有一個按鈕。
''' </summary>
Public Class frmMenu

End Class
