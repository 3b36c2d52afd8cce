Imports ShopeeSDK
Imports ShopeeSDK.ShopeeAPI
Imports ShopeeSDK.ShopeeAPI.Account
Imports ShopeeSDK.System
Imports ShopeeSDK.ShopeeAPI.Push
Imports ShopeeSDK.ShopeeAPI.Order

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmItemGroup
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base Dispose still runs if disposing the components throws,
        ' so the form's own handle and controls are always released.
        Try
            ' Components are disposed only on an explicit Dispose call. They are left alone when
            ' disposing is False, as on the finalizer path.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TxtC09 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TxtA01 As System.Windows.Forms.TextBox
    Friend WithEvents ComboC04 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtC52 As System.Windows.Forms.TextBox
    Friend WithEvents TxtC53 As System.Windows.Forms.TextBox
    Friend WithEvents Labelitemid As System.Windows.Forms.Label
    Friend WithEvents myRS As BindingSource

    ''' <summary>
    ''' Declared without an instance, so it stays Nothing until it is assigned.
    ''' </summary>
    Dim ofd As OpenFileDialog
    Dim PrevResizeX As Long = 0
    Dim PrevResizeY As Long = 0
    '主從檔
    Dim mydt1 As New System.Data.DataTable
    ''' <summary>
    ''' Created empty with the form, so these tables exist before any data is loaded.
    ''' </summary>
    Dim mydt2 As New System.Data.DataTable
    Dim mydt3 As New System.Data.DataTable
    Dim myDataFlag As Short = 0
    Dim mycnStr As String


    ''' <summary>
    ''' Public so a caller can set it before the form is shown. It keeps this default if the caller
    ''' never assigns it.
    ''' </summary>
    Public myFromID As String = "1004"

    ''' <summary>
    ''' Fixed positions for the first grid's columns. If the grid's columns are reordered, these
    ''' must be updated with them, or every lookup by index hits the wrong column.
    ''' </summary>
    Const G1ColDel As Short = 0
    Const G1ColImage As Short = 1
    Const G1ColC01 As Short = 2
    Const G1ColC01Name As Short = 3
    Const G1ColC02 As Short = 4
    Const G1ColC03 As Short = 5
    Const G1ColC04 As Short = 6
    Const G1ColBC09 As Short = 7


    ''' <summary>
    ''' Same rule as above, for the second grid's columns.
    ''' </summary>
    Const G2ColDel As Short = 0
    Const G2ColC01 As Short = 1
    Const G2ColC01Name As Short = 2
    Const G2ColC02 As Short = 3
    Const G2ColC03 As Short = 4
    Const G2ColC04 As Short = 5
    Const G2ColBC02 As Short = 6


    ''' <summary>
    ''' Evaluated once per form instance, during construction and before InitializeComponent runs,
    ''' then reused.
    ''' </summary>
    Dim AA03Name As String = fw("存檔中..........") '要快取的變數()
    ''' <summary>
    ''' Starts empty, so code reading it must handle an empty string when no caller has set it.
    ''' </summary>
    Public G_ID As String = ""


End Class
