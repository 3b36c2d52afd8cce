<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCustOrderInput_API_momo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds components owned by the form; like any reference field it stays Nothing until
    ''' assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods handle these controls' events through Handles clauses, and assigning
    ''' a different control to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtC04L As System.Windows.Forms.Label
    Friend WithEvents TxtC26 As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents TxtC01 As System.Windows.Forms.TextBox
    Friend WithEvents ComboC05 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboA02 As System.Windows.Forms.ComboBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents TxtC04 As System.Windows.Forms.TextBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents TxtC05 As System.Windows.Forms.TextBox

    '20190614 頻道商品
    '20200509 蝦皮商品對應/導入

#Region "變數宣告"
    ''' <summary>
    ''' These fields are shared by every method of one form instance; the strings start as Nothing
    ''' and bolNEW as False until assigned.
    ''' </summary>
    Dim strErr As String
    Dim cPrnNum As String
    Dim strSelectWH As String
    Dim bolNEW As Boolean
#End Region

End Class
