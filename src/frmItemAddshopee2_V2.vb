' Designer-side part of a Windows Form class: it declares the form's controls and grid columns as
' WithEvents fields, plus private per-instance state. That state covers saved resize coordinates,
' several DataTables, fixed grid column positions and a value copied from Fun_Days.PuC15. Dispose
' releases the designer's component container before handing off to the base Form, and the
' constructor only calls InitializeComponent.
Imports ShopeeSDK
Imports System.Runtime.InteropServices

Imports Com.Shopee.MerchantApi

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmItemAddshopee2_V2
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally guarantees MyBase.Dispose still runs even if disposing the component
        ' container throws.
        Try
            ' disposing is False when called from the finalizer, so managed components are left
            ' alone then; components is Nothing when the designer created no non-visual
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new instance to one
    ''' of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents Label14 As Label
    Friend WithEvents C08 As DataGridViewTextBoxColumn
    Friend WithEvents C09 As DataGridViewTextBoxColumn
    Friend WithEvents C14 As DataGridViewTextBoxColumn
    Friend WithEvents C02 As DataGridViewTextBoxColumn
    Friend WithEvents C03 As DataGridViewTextBoxColumn
    Friend WithEvents C10 As DataGridViewTextBoxColumn
    Friend WithEvents C07 As DataGridViewTextBoxColumn
    Friend WithEvents EZC01 As DataGridViewTextBoxColumn
    Friend WithEvents EZGP As DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LinkLabel2 As LinkLabel
    Friend WithEvents Button3 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents ComboAPID As ComboBox
    Friend WithEvents Label43 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents LinkLabel6 As LinkLabel
    Friend WithEvents Day1 As MaskedTextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Day2 As MaskedTextBox
    Friend WithEvents EZC09 As DataGridViewTextBoxColumn
    Friend WithEvents EZQty As DataGridViewTextBoxColumn
    Friend WithEvents Label3 As Label
    Friend WithEvents Labelcount1 As Label
    Friend WithEvents txtA01 As TextBox
    Friend WithEvents EZC04N As DataGridViewButtonColumn
    Friend WithEvents EZC04 As DataGridViewTextBoxColumn
    Friend WithEvents Button1 As Button
    Friend WithEvents EZA01 As DataGridViewTextBoxColumn
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents LinkLabel4 As LinkLabel
    Friend WithEvents LinkLabel3 As LinkLabel
    Friend WithEvents CheckBox2 As CheckBox
    Friend WithEvents Panel22 As Panel
    Friend WithEvents ProgressBar2 As ProgressBar
    Friend WithEvents LabList2 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents LabList1 As Label
    Friend WithEvents TxtC01ref As TextBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents btnUpdate As Button
    Friend WithEvents Labelcount As Label
    Friend WithEvents DataGridView4 As DataGridView
    Friend WithEvents CK As DataGridViewCheckBoxColumn
    Friend WithEvents A01 As DataGridViewTextBoxColumn
    Friend WithEvents TextA01 As TextBox
    Friend WithEvents txtPhoto As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents TxtC31 As TextBox
    Friend WithEvents ComboItemType As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents ComboType As ComboBox
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents GroupBox3 As GroupBox

    ''' <summary>
    ''' Both start at 0, so they hold no earlier size until something stores one.
    ''' </summary>
    Dim PrevResizeX As Long = 0
    Dim PrevResizeY As Long = 0
    Dim myDataFlag As Short = 1
    Dim mycnStr As String
    Dim ofd As OpenFileDialog
    ''' <summary>
    ''' Each form instance gets its own empty DataTable here, and likewise for mydt and my_tbitem.
    ''' </summary>
    Dim tb1 As New DataTable
    Dim xi As Integer = 0
    ''' <summary>
    ''' A VB array bound of 3 gives four elements, indices 0 through 3.
    ''' </summary>
    Dim aReturn(3) As String
    Dim lRetFlag As String

    Dim mydt As New DataTable


    ''' <summary>
    ''' As a Const, ColImage cannot change, and its value 0 equals Colck's.
    ''' </summary>
    Const ColImage As Integer = 0
    Dim main_index As Integer = 0

    ' ---新增
    Private reload1 As Boolean = False
    Dim P1 As Integer
    ''' <summary>
    ''' With no As clause, this field is typed Object under Option Strict Off and holds a boxed
    ''' Boolean False.
    ''' </summary>
    Dim BTxtC04L = False
    Dim mystrA01_In As String = ""

    Dim myleedit As Boolean

    ' -----GRID-----
    Dim Colck As Short = 0
    ''' <summary>
    ''' With Colck at 0, these fields give consecutive zero-based column positions from 0 up to
    ''' ColC03 at 15, with no gaps. As Dim fields rather than Const, they can be reassigned at
    ''' runtime.
    ''' </summary>
    Dim ColA01 As Short = 1
    Dim ColEZA01 As Short = 2
    Dim ColEZC04 As Short = 3
    Dim ColEZC04N As Short = 4
    Dim ColEZC01 As Short = 5
    Dim ColEZGP As Short = 6
    Dim ColEZC09 As Short = 7
    Dim ColEZQty As Short = 8

    Dim ColC07 As Short = 9
    Dim ColC10 As Short = 10

    Dim ColC08 As Short = 11
    Dim ColC09 As Short = 12
    Dim ColC14 As Short = 13

    Dim ColC02 As Short = 14
    Dim ColC03 As Short = 15

    Dim my商店號碼 As String = ""

    Dim myInfileFlag As String = "shopee_API"

    ''' <summary>
    ''' Unlike the other Dim fields, which are Private, these two are Public, so code outside the
    ''' form can read and set them.
    ''' </summary>
    Public COLC04 As String = ""
    Public COLC04N As String = ""

    Dim my_tbitem As New DataTable

    ''' <summary>
    ''' This initializer runs when the instance is constructed, before the constructor body. The
    ''' string is therefore captured once per form, and later changes to Fun_Days.PuC15 do not reach
    ''' it unless it is reassigned.
    ''' </summary>
    Dim ord_PuC15 As String = Fun_Days.PuC15

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
