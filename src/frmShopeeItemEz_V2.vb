' Reads a Shopee shop's products through the V2 SDK and maps each main item or model to a row of
' TBA171, and can also create or relink TBA011 system products for checked rows and write the
' codes back to Shopee. gHelp stores the shop number and shows the form modally. Button2 (with a
' date window) and Button3 (no window) call fun_讀取蝦皮API_V2, either once or once per shop and
' status. For every item or model, fun_讀取蝦皮API_V2 passes a one-row table to mydt2蝦皮API, which
' resolves a system code and calls up_平台資訊_API_ITEMAll to insert or update the TBA171 row inside
' its own transaction. sub2 works on the checked rows of mydt under a single transaction. The
' shared state is my商店號碼, my_tbitem, mystrA01_In and the Panel2 progress display.
Imports System.Data
Imports System.Data.DataTableExtensions

''' <summary>
''' Used as a modal dialog through gHelp, whose ByRef flag reports whether sub2 finished a batch.
''' </summary>
Public Class frmShopeeItemEz_V2
    Private PrevResizeX As Long = 0
    Private PrevResizeY As Long = 0
    Private myDataFlag As Short = 1 '0 代表新增 1代表修改
    Private mycnStr As String '資料庫連線字串
    Private ofd As OpenFileDialog '檔案選擇
    Private tb1 As New DataTable
    Private xi As Integer = 0
    ''' <summary>
    ''' A VB array bound of 3 gives four slots, indices 0 through 3.
    ''' </summary>
    Private aReturn(3) As String '回傳值
    ''' <summary>
    ''' Reset to "0" each time gHelp opens the dialog.
    ''' </summary>
    Private lRetFlag As String '回傳旗號
    ''' <summary>
    ''' sub2 reads the rows whose CK column equals 1. Each such row must have the columns A01,
    ''' EZA01, EZC04, EZC01, EZC09, C02, C03, C07 through C10, and C14, because sub2 reads them by
    ''' name.
    ''' </summary>
    Private mydt As New DataTable
    Private Const ColImage As Integer = 0

    Private main_index As Integer = 0 '主畫面索引值
    Private reload1 As Boolean = False
    Private P1 As Integer
    Private BTxtC04L = False
    Private mystrA01_In As String = ""
    Private myleedit As Boolean
    ''' <summary>
    ''' Fixed column positions 0 through 15, one per field. Keep the values distinct if any one is
    ''' changed.
    ''' </summary>
    Private Colck As Short = 0
    Private ColA01 As Short = 1
    Private ColEZA01 As Short = 2
    Private ColEZC04 As Short = 3
    Private ColEZC04N As Short = 4
    Private ColEZC01 As Short = 5
    Private ColEZGP As Short = 6
    Private ColEZC09 As Short = 7
    Private ColEZQty As Short = 8
    Private ColC07 As Short = 9
    Private ColC10 As Short = 10
    Private ColC08 As Short = 11
    Private ColC09 As Short = 12
    Private ColC14 As Short = 13
    Private ColC02 As Short = 14
    Private ColC03 As Short = 15

    ''' <summary>
    ''' Shop number as text. gHelp sets it from the account passed in, fun_讀取蝦皮API_V2 overwrites it
    ''' with the selected shop ID, and sub2 overwrites it with the first checked row's C14. The
    ''' later TBA171 queries and the message titles use whichever value was set last.
    ''' </summary>
    Private my商店號碼 As String = ""
    ''' <summary>
    ''' Also the A01 key used to list the shops from TBA142. Here it is passed to fun_代碼加工_符號_蝦皮API
    ''' before each SKU or item-id lookup.
    ''' </summary>
    Private myInfileFlag As String = "shopee_API"
    Public COLC04 As String = ""    '增加商品的 網站代碼
    Public COLC04N As String = "" '增加商品的網站名稱
    ''' <summary>
    ''' Holds every item or model row read by the most recent fetch. The columns are added once in
    ''' Load, and the rows are cleared at the start of each fetch, so after a multi-shop run only
    ''' the last shop and status remain.
    ''' </summary>
    Private my_tbitem As New DataTable
    ''' <summary>
    ''' Stores the account as text, shows the form modally and copies myleedit into leedit after the
    ''' form closes. It returns True on every path. An exception from ShowDialog is shown as a
    ''' message box instead of being passed on.
    ''' </summary>
    Public Function gHelp(ByVal bylong平台帳號 As Long, ByRef leedit As Boolean) As Boolean
        ' IIf puts the form name in brackets before the title only when Fun_Days.titletype is
        ' True.
        Me.Text = IIf(Fun_Days.titletype = True, "[" & Me.Name & "]", "") & "異常蝦皮商品處理"
        lRetFlag = "0"

        ' For example, an account of 123456 becomes "123456". Load then uses that text to
        ' preselect the shop in ComboAPID.
        my商店號碼 = bylong平台帳號.ToString
        Try
            ' ShowDialog blocks until the form closes, so leedit receives the value myleedit holds
            ' at the end, which is True only when sub2 reached its success step.
            Me.ShowDialog()
            leedit = myleedit
        Catch ex As Exception
            Fun_Days.MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, Fun_frmAuto.fw("新增系統商品"))
        End Try
        Return True
    End Function
    Private Sub frmItem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSQL As String = ""
        Dim Mydt_data As New DataTable


        Panel2.Visible = False
        Me.Icon = AppFromIcon()
        SetFontSize(Me)

        ' Shop list: the value is the trimmed A02 and the display text is C02 followed by A02,
        ' limited to shopee_API rows and ordered by A02. "請選擇" is passed as the prompt entry.
        strSQL = "Select rtrim(A02) as cNo,rtrim(C02) +' '+rtrim(A02) as cText from TBA142 where A01='shopee_API' order by A02"
        ComboLists(ComboAPID, strSQL, "請選擇")


        ' This works only because gHelp sets my商店號碼 before ShowDialog raises Load. If the number
        ' is not in the list, nothing is selected.
        ComboAPID.SelectedValue = my商店號碼


        ' The same eight column names are created for mydt_APIItem in fun_讀取蝦皮API_V2. Both tables
        ' are filled by column name, so a rename must be made in both places.
        my_tbitem.Columns.Add("sn", GetType(String))
        my_tbitem.Columns.Add("item_id", GetType(String))
        my_tbitem.Columns.Add("item_sku", GetType(String))

        my_tbitem.Columns.Add("item_name", GetType(String))
        my_tbitem.Columns.Add("variation_id", GetType(String))
        my_tbitem.Columns.Add("variation_sku", GetType(String))
        my_tbitem.Columns.Add("variation_name", GetType(String))
        my_tbitem.Columns.Add("price", GetType(String))

        ' Status choices: "A" for listed items, "D" for unlisted items, and an empty value for
        ' both. With the empty value, Button2 and Button3 run one fetch for A and one for D.
        Dim mytmpTBCtype(0 To 2) As String
        Dim mytmpTBCtypeName(0 To 2) As String

        mytmpTBCtype(0) = "A" : mytmpTBCtypeName(0) = fw("上架商品")
        mytmpTBCtype(1) = "D" : mytmpTBCtypeName(1) = fw("下架商品")
        mytmpTBCtype(2) = "" : mytmpTBCtypeName(2) = fw("上架/下架商品")

        ComboListsNotDB(ComboItemType, mytmpTBCtype, mytmpTBCtypeName)
        ComboItemType.SelectedValue = "A"
        ComboItemType.BackColor = UnLockColor
        Day1.BackColor = SelectColor
        Day2.BackColor = SelectColor
        ' The default window runs from today minus 14 days to today, which is 15 calendar days
        ' counting both ends. The day difference of 14 is just under the limit of 15 that the date
        ' checks reject.
        Day1.Text = Date.Now.AddDays(-14).ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)
        Day2.Text = Date.Now.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture)

        UnLocks()
        ImeSet(Me, "TextBox", System.Windows.Forms.ImeMode.OnHalf, "", System.Windows.Forms.ImeMode.Off)
        ImeSet(Me, "DataGridViewTextBoxColumn", System.Windows.Forms.ImeMode.OnHalf, "", System.Windows.Forms.ImeMode.Off)

    End Sub
    Private Sub subShowData(ByVal strA01 As String)
    End Sub
    Private Sub UnLocks()
    End Sub
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub
    Private Sub btnQry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Advances ProgressBar1 by one and adds one to the numeric text in Label11. Any exception is
    ''' swallowed, such as moving past Maximum or non-numeric label text, so the progress display
    ''' can never stop the caller.
    ''' </summary>
    Private Sub BP1(ByVal step1 As Integer)
        Try
            If (step1 = 1) Then
                ProgressBar1.Value = ProgressBar1.Value + 1
                ProgressBar1.Refresh()
                ' Label11 must hold integer text. Convert.ToInt32 throws otherwise, and the Catch
                ' here hides that.
                Label11.Text = Convert.ToInt32(Label11.Text) + 1
                Label11.Refresh()
                Label12.Text = " / "
                Label12.Refresh()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub sub1()

    End Sub
    ''' <summary>
    ''' Makes the same single-step progress update as BP1 but without a Try. An out-of-range value
    ''' or non-numeric label text therefore propagates into the caller's error handling. sub2 keeps
    ''' it in range by setting Maximum to the row count plus one.
    ''' </summary>
    Private Sub BP2P(ByVal step1 As Integer)
        If (step1 = 1) Then
            ProgressBar1.Value = ProgressBar1.Value + 1
            ProgressBar1.Refresh()
            Label11.Text = Convert.ToInt32(Label11.Text) + 1
            Label11.Refresh()
            Label12.Text = " / "
            Label12.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Creates or relinks system products for the checked rows in three phases. First it validates
    ''' and collects conflicts without writing anything. It then asks for confirmation if conflicts
    ''' exist. Finally it writes TBA011 and TBA171 and updates Shopee SKUs row by row inside one
    ''' transaction.
    ''' </summary>
    Private Sub sub2()
        '檢查此店舖，異常蝦皮產品。
        Dim strSQL As String = ""
        Dim ErrMsg As String = ""
        Dim strA01 As String = ""
        Dim dt As New DataTable
        Dim strEZC01 As String = ""
        Dim StrMsg As String = ""


        ' Filtering and then calling ToTable copies the checked rows into the separate table dt.
        ' The filter is removed afterwards so the view of mydt is left unfiltered on every path.
        mydt.DefaultView.RowFilter = "CK=1"
        dt = mydt.DefaultView.ToTable()

        If dt.Rows.Count = 0 Then
            mydt.DefaultView.RowFilter = ""
            MsgBox_fw(fw("沒有選取任何資料。"))
            Exit Sub
        End If
        ' All TBA171 conflict queries and the message titles use the shop from the first checked
        ' row.
        my商店號碼 = Trim(dt.Rows(0)("C14"))

        mydt.DefaultView.RowFilter = ""

        ' With N rows, Maximum is N+1, and BP2P runs once per row. For 3 rows the value goes 1, 2,
        ' 3, which stays below the maximum of 4.
        ProgressBar1.Maximum = dt.Rows.Count + 1
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0

        Label14.Text = dt.Rows.Count
        Label14.Refresh()
        Label11.Text = "0"
        Label11.Refresh()

        Panel2.Visible = True
        Panel2.Refresh()

        Dim sbAll As New System.Text.StringBuilder
        Dim sbItem As New System.Text.StringBuilder
        Try
            '檢查蝦皮商品【EZ編碼】 與 【EZTool 商品代碼】要為一對一資料必須重新比對商品代碼

            If Fun_Days.PuC15 <> "A" Then
                Dim dt_未編碼 As New DataTable
                ' When PuC15 is not "A", every checked row needs an EZA01 code. One blank code
                ' aborts the whole batch before any database write, and the outer Catch shows the
                ' message.
                dt.DefaultView.RowFilter = "EZA01=''"
                dt_未編碼 = dt.DefaultView.ToTable()
                If dt_未編碼.Rows.Count > 0 Then
                    dt.DefaultView.RowFilter = ""
                    Err.Description = "商品代碼 系統設定【自行編碼】" & vbCrLf2 & "有勾選資料,請輸入【系統商品代碼】。"
                    Err.Raise(1)
                End If
                dt.DefaultView.RowFilter = ""
            End If

            '檢查蝦皮商品【EZ編碼】 重覆的商品
            Dim groups = dt.AsEnumerable().GroupBy(Function(gp) gp("EZA01")).Where(Function(gp) gp.Count > 1)
            ' Groups the rows by EZA01 and keeps the codes that occur more than once. For example,
            ' two rows both coded AB01 produce one group, and both rows are listed.
            If groups.Count > 0 Then
                For Each grp In groups
                    ' The trimmed comparison and the non-blank condition keep rows without a code
                    ' out of the duplicate report, even though blank codes also form a group
                    ' above.
                    For Each row As DataRow In From r In dt Where r("EZA01").ToString.Trim = grp.Key.ToString.Trim And r("EZA01").ToString.Trim <> ""
                        strEZC01 = "EzTooL商品代號:" & Trim(row("EZA01") & "")
                        StrMsg = Trim(row("C07").ToString)
                        strEZC01 = strEZC01 & " 蝦皮商品:" & StrMsg

                        StrMsg = Trim(row("C10").ToString)
                        strEZC01 = strEZC01 & " 規格:" & StrMsg

                        StrMsg = Trim(row("C08").ToString)
                        strEZC01 = strEZC01 & " 主商品貨號:" & StrMsg
                        StrMsg = Trim(row("C09").ToString)
                        strEZC01 = strEZC01 & " 商品選項貨號:" & StrMsg

                        sbAll.AppendLine(strEZC01)
                    Next
                Next
            End If


            ' Takes each row's C14 in turn, so after the loop it holds the last row's shop, which
            ' is the value used to build the SDK client.
            Dim iComputer As Long
            iComputer = 0
            Dim dt_根據蝦皮查詢TBA171 As New DataTable
            Dim tbError As String = ""

            ' Second conflict check. For each coded row, it looks for another shopee mapping in
            ' this shop that already uses the same C01 but points to a different item id (C02) or
            ' model id (C03). Any match means the code would then be shared by two Shopee
            ' products.
            For xi As Integer = 0 To dt.Rows.Count - 1
                strA01 = Trim(dt.Rows(xi)("A01"))
                Dim EZA01 As String = Trim(dt.Rows(xi)("EZA01"))
                iComputer = Trim(dt.Rows(xi)("C14"))
                If EZA01.Trim <> "" Then
                    strSQL = " select A01 from TBA171 "
                    ' Single quotes are doubled so that each value can be embedded as an SQL
                    ' string literal.
                    strSQL = strSQL & " where C01='" & EZA01.Replace("'", "''") & "'"
                    strSQL = strSQL & " and C13='shopee'"
                    strSQL = strSQL & " and C14='" & my商店號碼.Replace("'", "''") & "'"
                    strSQL = strSQL & " and (C02<>'" & Convert.ToString(dt.Rows(xi)("C02")).Replace("'", "''") & "' or C03<>'" & Convert.ToString(dt.Rows(xi)("C03")).Replace("'", "''") & "')"
                    ' The query error text goes into tbError, and the row count alone decides
                    ' whether a conflict is reported.
                    dt_根據蝦皮查詢TBA171 = AdoConn1.GetDataTable(AdoConn1, strSQL, tbError)
                    If dt_根據蝦皮查詢TBA171.Rows.Count >= 1 Then
                        strEZC01 = "EzTooL商品代號:" & EZA01.Trim
                        StrMsg = Trim(dt.Rows(xi)("C07"))
                        strEZC01 = strEZC01 & " 蝦皮商品:" & StrMsg

                        StrMsg = Trim(dt.Rows(xi)("C10"))
                        strEZC01 = strEZC01 & " 規格:" & StrMsg

                        StrMsg = Trim(dt.Rows(xi)("C08"))
                        strEZC01 = strEZC01 & " 主商品貨號:" & StrMsg

                        StrMsg = Trim(dt.Rows(xi)("C09"))
                        strEZC01 = strEZC01 & " 商品選項貨號:" & StrMsg

                        sbAll.AppendLine(strEZC01)
                    End If
                End If
            Next
            Try
                If sbAll.Length > 0 Then
                    ' Both kinds of conflict are shown together in one text window. A failure to
                    ' open that window is ignored, so the confirmation below is still asked.
                    Fun_Days.fun_sbTxtopen(fw("以下為 【蝦皮商店碼】:" & my商店號碼.Trim & " 蝦皮商品重覆比對到EzTooL商品代碼，如果確認新增將導至2個以上的蝦皮商品，比對到同一個EzTooL商品"), sbAll)
                End If
            Catch ex As Exception

            End Try

            If sbAll.Length > 0 Then
                ' Answering No hides the progress panel and leaves before any database write or
                ' Shopee call.
                If MsgBox_fw("按【確定】，可能會造成2個以上的蝦皮商品，比對到同一個EzTooL商品" & vbCrLf2 & "是否確認新增商品至EzTooL內?", MsgBoxStyle.YesNo, Fun_Days.PuMsgHand) = MsgBoxResult.No Then
                    Panel2.Visible = False
                    Panel2.Refresh()
                    Exit Sub
                End If
            End If

            Dim 蝦皮client As ShopeeSDK.Client
            蝦皮client = New ShopeeSDK.Client(0, iComputer, ini_get("Shopee", "PartnerKey", ""))
            Dim resp As New ShopeeSDK.Models.Item.GetItemDetailResponse
            Dim ilRet As New ShopeeSDK.Models.Item.GetItemDetailResponse.DetailItem

            sbItem.Clear()
            Try
                ' One transaction covers every row. Any Err.Raise inside the loop rolls back all
                ' the TBA011 and TBA171 changes from this batch, but Shopee SKU updates already
                ' sent through the API are not undone by the rollback.
                AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction()

                For xi As Integer = 0 To dt.Rows.Count - 1
                    ' The progress step comes first, so the bar also moves for a row that later
                    ' raises.
                    BP2P(1)
                    strA01 = Trim(dt.Rows(xi)("A01"))
                    Dim EZA01 As String = Trim(dt.Rows(xi)("EZA01"))
                    Dim EZC04 As String = Trim(dt.Rows(xi)("EZC04"))  '網站代碼
                    Dim EZC01 As String = Trim(dt.Rows(xi)("EZC01"))  '商品名稱
                    ' The trimmed C02 and C03 text is converted to Long. Non-numeric text throws,
                    ' which rolls back the whole batch.
                    Dim iC02 As Long = Trim(dt.Rows(xi)("C02"))
                    Dim iC03 As Long = Trim(dt.Rows(xi)("C03"))

                    ' The selling price is rounded to intRound digits before it is validated and
                    ' inserted.
                    Dim strEZC09 As String = RoundS(Trim(dt.Rows(xi)("EZC09")), intRound)

                    If (Fun_Days.PuC15 <> "A") Then
                        If EZA01.Trim = "" Then
                            Err.Description = "商品代碼系統設定【自行編碼】" & vbCrLf2 & "系統商品代碼必須輸入!!"
                            Err.Raise(1)
                        End If
                    End If

                    ' Uppercased so that the TBA011 existence check and the TBA171 update use the
                    ' same case.
                    EZA01 = EZA01.ToUpper


                    Dim strnewSN As String = ""
                    If EZA01.Trim <> "" Then
                        'EzTooL 比對 商品代碼，一致則更新一個蝦皮商品 或不一致 則新增EzTooL商品 並更新蝦皮商品代碼
                        '檢查重複的編號 
                        strSQL = " select A01 from TBA011 "
                        ' strnewSN receives TBA011.A01 when a product with this code exists. A
                        ' blank result sends the row to the branch that creates a new product.
                        strSQL = strSQL & String.Format(" where A01={0}", SqlInsert(EZA01))
                        strnewSN = AdoConn1.GetData(AdoConn1, strSQL)

                    Else
                        strnewSN = ""
                    End If


                    ' The product already exists, so the row only has its TBA171 mapping pointed
                    ' at that code. No Shopee call is made on this path.
                    If strnewSN.Trim <> "" Then

                        '－－－－－－－對應到的EZTOOL商品資料檔－－－－－－－－－－－－－
                        '真正的更新

                        '回寫到[TBA171]
                        strSQL = String.Format(" update TBA171 set C01={0}", SqlInsert(EZA01))
                        strSQL = strSQL & String.Format(" where A01={0}", SqlInsert(Trim(dt.Rows(xi)("A01"))))
                        AdoConn1.objCmd.CommandText = strSQL
                        AdoConn1.objCmd.ExecuteNonQuery()


                    Else

                        '新增EZTool商品資料檔
                        EZA01 = upDatafineName(EZA01, 1)
                        ' A False result from fun_newItem_strCodeGet, with its message in ErrMsg,
                        ' aborts and rolls back the whole batch.
                        If fun_newItem_strCodeGet("系統商品代碼", EZA01, ErrMsg, Trim(dt.Rows(xi)("EZA01"))) = False Then
                            Err.Description = ErrMsg
                            Err.Raise(1)
                        End If

                        ' A category (EZC04) is required before a product can be created. The
                        ' product name is added to the message to show which row failed.
                        If EZC04.Trim = "" Then
                            Err.Description = "商品分類必須選擇。" & vbCrLf2 & EZC01
                            Err.Raise(1)
                        End If

                        Dim strChk As String = ""
                        ' The messages from all four checks are concatenated, so one raise reports
                        ' every problem found with the row at once.
                        strChk = ChackData(EZA01, "系統商品代碼", PuC730, True)
                        strChk = strChk & ChackDatafineName(EZA01, "系統商品代碼", 1)
                        strChk = strChk & ChackData(EZC01, "商品名稱", 200, True) '長度200 有檢查重複商品
                        strChk = strChk & ChackNumeric(strEZC09, "售價", 12, False)
                        If strChk.Trim <> "" Then
                            Err.Description = strChk
                            Err.Raise(1)
                        End If

                        ' Uppercased again so the code inserted into TBA011 has the same case as
                        ' the code written to TBA171 and sent to Shopee.
                        EZA01 = UCase(EZA01)
                        Dim strFields As String = ""
                        ' Lists 56 columns. The value list below supplies exactly 56 values in the
                        ' same order (A01 is the code, C01 the name, C04 the category, C09 the
                        ' price), so adding a field means adding a value at the matching position.
                        strFields = "A01,C01,C03,C04,C05"
                        strFields = strFields & ",C06,C07,C09,C10"
                        strFields = strFields & ",C17"
                        strFields = strFields & ",C22,C23"
                        strFields = strFields & ",C24,C25,C27,C28,C29,C30,C31,C32,C33"
                        strFields = strFields & ",C34,C35,C36,C37,C38,C39,C40,C41,C42"
                        strFields = strFields & ",C43,C44,C45,C46,C47,C48,C49,C50,C51,C52,C53,C54,C55,C56,C57"
                        strFields = strFields & ",C58,C59,C60,C61,C62,C63,C64,C65,C66,C67,C68"
                        strSQL = " insert into TBA011 (" & strFields & ") values ("
                        strSQL = strSQL & SqlInsert(EZA01) & ","
                        strSQL = strSQL & SqlInsert(EZC01) & ","
                        strSQL = strSQL & SqlInsert("") & ","
                        strSQL = strSQL & SqlInsert(EZC04) & ","
                        strSQL = strSQL & SqlInsert("0", 1) & ","

                        strSQL = strSQL & SqlInsert("0", 1) & ","
                        If PuC101 = "A" Then
                            strSQL = strSQL & SqlInsert("") & ","
                        Else
                            strSQL = strSQL & SqlInsert("") & ","
                        End If
                        ' The rounded selling price goes into C09, the eighth column in the list.
                        strSQL = strSQL & SqlInsert(FormatRound(strEZC09), 2) & ","
                        strSQL = strSQL & SqlInsert("", 1) & ","
                        strSQL = strSQL & SqlInsert("") & ","
                        strSQL = strSQL & SqlInsert(Cdays) & ","
                        strSQL = strSQL & SqlInsert(Cdays) & ","
                        strSQL = strSQL & SqlInsert(strUserName) & ","
                        strSQL = strSQL & SqlInsert("") & ","
                        strSQL = strSQL & SqlInsert("") & ","
                        strSQL = strSQL & SqlInsert("Y") & "," '可銷售 
                        strSQL = strSQL & SqlInsert("Y") & ","
                        strSQL = strSQL & SqlInsert("") & ","
                        strSQL = strSQL & SqlInsert("") & ","

                        strSQL = strSQL & SqlInsert("0", 1) & ","
                        strSQL = strSQL & SqlInsert("0", 1) & ","
                        strSQL = strSQL & SqlInsert("0", 1) & ","

                        strSQL = strSQL & SqlInsert("2000/01/01") & "," '上次盤點日
                        strSQL = strSQL & SqlInsert(FormatRound("0"), 2) & "," '上次庫存
                        strSQL = strSQL & SqlInsert(FormatRound("0"), 2) & "," '上次成本

                        strSQL = strSQL & SqlInsert("") & "," '可用贈品庫存數 = 現有庫存 - 贈品分配數 
                        strSQL = strSQL & SqlInsert("") & "," '贈品分配數
                        strSQL = strSQL & SqlInsert("") & "," '實際庫存數
                        strSQL = strSQL & SqlInsert(ctime3()) & "," '開檔日期
                        strSQL = strSQL & SqlInsert("") & "," '開檔日期
                        strSQL = strSQL & SqlInsert("") & "," '盤點值
                        strSQL = strSQL & SqlInsert("") & "," '備註

                        strSQL = strSQL & String.Format("{0},", SqlInsert("0", 1)) '庫存不足時，是否通報管理員
                        strSQL = strSQL & String.Format("{0},", SqlInsert("0", 1)) '通報時，標準銷售數量
                        strSQL = strSQL & String.Format("{0},", SqlInsert("0", 1)) '庫存量少於 存數量時。
                        strSQL = strSQL & String.Format("{0},", SqlInsert("Y"))
                        strSQL = strSQL & String.Format("{0},", SqlInsert("0", 1)) '是否啟動批號管理 0.50 效期控管
                        strSQL = strSQL & String.Format("{0},", SqlInsert("0", 1)) '有效日期
                        strSQL = strSQL & String.Format("{0},", SqlInsert("")) '盤點值_儲存級別
                        strSQL = strSQL & String.Format("{0},", SqlInsert("")) '批號管理方式 
                        strSQL = strSQL & String.Format("{0},", SqlInsert("")) '商品條碼查詢 
                        strSQL = strSQL & String.Format("{0},", SqlInsert("N"))
                        strSQL = strSQL & String.Format("{0},", SqlInsert("N"))
                        strSQL = strSQL & String.Format("{0},", SqlInsert("N"))
                        strSQL = strSQL & String.Format("{0},", SqlInsert("N"))
                        strSQL = strSQL & String.Format("{0},", SqlInsert(""))
                        strSQL = strSQL & String.Format("{0},", SqlInsert("N"))
                        strSQL = strSQL & String.Format("{0},", SqlInsert("N"))

                        strSQL = strSQL & String.Format("{0},", SqlInsert(dayHms))
                        strSQL = strSQL & String.Format("{0},", SqlInsert(dayHms))
                        strSQL = strSQL & String.Format("{0},", SqlInsert(PubLoginID))
                        strSQL = strSQL & String.Format("{0},", SqlInsert(PubLoginID))

                        strSQL = strSQL & String.Format("{0},", SqlInsert(""))
                        strSQL = strSQL & String.Format("{0},", SqlInsert(""))
                        strSQL = strSQL & String.Format("{0},", SqlInsert(""))
                        strSQL = strSQL & String.Format("{0})", SqlInsert("")) '單一檔案該上傳
                        AdoConn1.objCmd.CommandText = strSQL
                        ' Runs on the command that carries the batch transaction, so a later
                        ' failure rolls this insert back.
                        AdoConn1.objCmd.ExecuteNonQuery()


                        '回寫到171
                        strSQL = String.Format(" update TBA171 set C01={0}", SqlInsert(EZA01))
                        strSQL = strSQL & String.Format(" where A01={0}", SqlInsert(Trim(dt.Rows(xi)("A01"))))
                        AdoConn1.objCmd.CommandText = strSQL
                        AdoConn1.objCmd.ExecuteNonQuery()
                        ' Called with the new code and "0" only after both the insert and the
                        ' relink, so it always sees the product row.
                        subTBBCostAvg(AdoConn1, EZA01, "0")

                        Dim lRequest As New ShopeeSDK.Models.Item.UpdateItemRequest.Variation
                        Dim lReqItemList As New List(Of ShopeeSDK.Models.Item.UpdateItemRequest.Variation)
                        ' A model id above zero means the row is a model. In that case the code
                        ' becomes that model's variation_sku. Otherwise the row is a main item,
                        ' which fun_讀取蝦皮API_V2 stores with variation_id "0", and the code becomes
                        ' the item's SKU.
                        If iC03 > 0 Then
                            lRequest.variation_id = iC03
                            lRequest.variation_sku = EZA01
                            lReqItemList.Add(lRequest)

                            ' When the Shopee update fails, the row is logged to sbItem, and both
                            ' the TBA171 mapping and the TBA011 product just inserted are deleted
                            ' on the same transaction. The batch then moves on to the next row
                            ' instead of aborting.
                            Try

                                蝦皮client.UpdateItem(iC02, Nothing, vbNullString, vbNullString, vbNullString, lReqItemList)


                            Catch ex As Exception
                                ErrMsg = "蝦皮商品:" & Trim(dt.Rows(xi)("C07"))
                                StrMsg = Trim(dt.Rows(xi)("C10"))
                                ErrMsg = ErrMsg & " 規格:" & StrMsg
                                StrMsg = Trim(dt.Rows(xi)("C08"))
                                ErrMsg = ErrMsg & " 主商品貨號:" & StrMsg
                                StrMsg = Trim(dt.Rows(xi)("C09"))
                                ErrMsg = ErrMsg & " 商品選項貨號:" & StrMsg

                                ErrMsg = ErrMsg & "，蝦皮官網(商品選項貨號)變更失敗!!" & Err.Description
                                sbItem.AppendLine(ErrMsg)

                                strSQL = " Delete from TBA171"
                                strSQL = strSQL & String.Format(" where A01={0}", SqlInsert(Trim(dt.Rows(xi)("A01"))))
                                AdoConn1.objCmd.CommandText = strSQL
                                AdoConn1.objCmd.ExecuteNonQuery()

                                strSQL = " Delete from TBA011"
                                strSQL = strSQL & String.Format(" where A01={0}", SqlInsert(EZA01))
                                AdoConn1.objCmd.CommandText = strSQL
                                AdoConn1.objCmd.ExecuteNonQuery()
                            End Try

                            ' Skips the main-item SKU update below, so a model row never also
                            ' changes the item-level SKU.
                            Continue For
                        End If
                        ' Failure here is handled the same way as for a model: the row is logged
                        ' and the rows just written for it are deleted, and the batch continues.
                        Try
                            蝦皮client.UpdateItem(iC02, Nothing, vbNullString, vbNullString, EZA01, Nothing)


                        Catch ex As Exception
                            ErrMsg = "蝦皮商品:" & Trim(dt.Rows(xi)("C07"))
                            StrMsg = Trim(dt.Rows(xi)("C10"))
                            ErrMsg = ErrMsg & " 規格:" & StrMsg
                            StrMsg = Trim(dt.Rows(xi)("C08"))
                            ErrMsg = ErrMsg & " 主商品貨號:" & StrMsg
                            StrMsg = Trim(dt.Rows(xi)("C09"))
                            ErrMsg = ErrMsg & " 商品選項貨號:" & StrMsg

                            ErrMsg = ErrMsg & "，蝦皮官網(主商品貨號)變更失敗!!" & Err.Description
                            sbItem.AppendLine(ErrMsg)

                            strSQL = " Delete from TBA171"
                            strSQL = strSQL & String.Format(" where A01={0}", SqlInsert(Trim(dt.Rows(xi)("A01"))))
                            AdoConn1.objCmd.CommandText = strSQL
                            AdoConn1.objCmd.ExecuteNonQuery()

                            strSQL = " Delete from TBA011"
                            strSQL = strSQL & String.Format(" where A01={0}", SqlInsert(EZA01))
                            AdoConn1.objCmd.CommandText = strSQL
                            AdoConn1.objCmd.ExecuteNonQuery()
                        End Try
                    End If
                Next

                ' Reached only when no row raised, so the batch is committed as a whole.
                AdoConn1.objCmd.Transaction.Commit()
            Catch ex As Exception

                ' The rollback happens before re-raising, so the outer Catch reports the message
                ' with nothing left committed.
                AdoConn1.objCmd.Transaction.Rollback()
                Err.Description = Err.Description
                Err.Raise(1)
            End Try
            Try
                ' Lists the rows whose Shopee update failed. Those rows were removed from TBA011
                ' and TBA171, but the rest of the batch was committed.
                If sbItem.Length > 0 Then
                    Fun_Days.fun_sbTxtopen(fw("以下為 【蝦皮商店碼】:" & my商店號碼.Trim & " 建立失敗的商品!!  "), sbItem)
                End If
            Catch ex As Exception
            End Try

            If Fun_Days.PuC41 = "Y" Then
            End If

            ' Tells gHelp's caller that products may have been created or relinked.
            myleedit = True

            Try

                mydt.DefaultView.RowFilter = ""
            Catch ex As Exception
            End Try

            ' Shown once the batch is committed, even when some rows appeared in the failure list.
            MsgBox_fw("建立成功!!")

        Catch ex As Exception
            Err.Description = Err.Description
            ShowMsg(Me, ex, Err, "")
        End Try
        ' Runs after both success and the outer Catch. The early exit at the confirmation prompt
        ' hides the panel on its own path.
        Panel2.Visible = False
        Panel2.Refresh()

    End Sub
    Private Sub LinkLabType_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabType.LinkClicked
        ' Opens the multi-shop picker bound to ComboAPID and TxtType. Button2 and Button3 later
        ' read the choice back through gItemTypeAll_PrnfromGetvalue.
        gWHAll_Prnfrom(Me, ComboAPID, TxtType, "", False)

    End Sub

    Private Sub ComboAPID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboAPID.SelectedIndexChanged
        ' Changing the shop clears the TxtType selection through gItemTypeAll_PrnfromClear.
        gItemTypeAll_PrnfromClear(ComboAPID, TxtType)

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private Sub LinkLabel6_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim lfrmhelp As New frmCustOrderSet1
        lfrmhelp.Owner = Me
        ' The settings dialog opens for shopee_API. After it closes, the shop list is reloaded so
        ' that newly authorised shops appear.
        lfrmhelp.gHelp("shopee_API", "B", 2, "")
        lfrmhelp.Close()
        lfrmhelp.Dispose()


        ComboLists(ComboAPID, "Select A02 as cNo,rtrim(C02) +' '+rtrim(A02) as cText from TBA142 where A01='shopee_API' order by A02", "")

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    ''' <summary>
    ''' Fetches one shop's items for one status and writes each item or model into TBA171. The
    ''' function returns True on every path, so the outcome is carried only in refOKmsg (success
    ''' text) or referrmsg (error text). strDay1 and strDay2 only decide whether a date filter
    ''' applies, and the dates themselves are read from Day1 and Day2.
    ''' </summary>
    Private Function fun_讀取蝦皮API_V2(ByVal strDay1 As String, ByVal strDay2 As String, ByVal leMsgBox As Boolean, ByRef refOKmsg As String, ByRef referrmsg As String) As Boolean
        Dim mydt_APIItem As New DataTable
        mydt_APIItem.Columns.Add("sn", GetType(String))
        mydt_APIItem.Columns.Add("item_id", GetType(String))
        mydt_APIItem.Columns.Add("item_sku", GetType(String))
        mydt_APIItem.Columns.Add("item_name", GetType(String))
        mydt_APIItem.Columns.Add("variation_id", GetType(String))
        mydt_APIItem.Columns.Add("variation_sku", GetType(String))
        mydt_APIItem.Columns.Add("variation_name", GetType(String))
        mydt_APIItem.Columns.Add("price", GetType(String))
        referrmsg = ""
        refOKmsg = ""
        Try
            Dim iAPI_商店ID As Long = 0
            Dim ierrmsg As String = ""
            If Trim(ComboAPID.SelectedValue & "") = "" Then
                Err.Description = "必須選擇畫面上【蝦皮商店】" & vbCrLf2 & "才能【取得商品】"
                Err.Raise(1)
            ElseIf ComboAPID.Items.Count <= 0 Then
                ierrmsg = "請先至畫面上方【進階設定】【平台設定】" & vbCrLf2 & "輸入您的蝦皮商店ID" & vbCrLf2 & "執行【商店授權】"
                Err.Description = ierrmsg
                Err.Raise(1)
            ElseIf Trim(ComboAPID.SelectedValue & "") = "" Then
                ierrmsg = "必須選擇畫面上【蝦皮商店】" & vbCrLf2 & "才能【取得商品】"
                Err.Description = ierrmsg
                Err.Raise(1)
            Else
                ' The combo value is converted with DEC_X and then CLng to give the numeric shop
                ' ID that the SDK calls need. Its text form replaces my商店號碼.
                iAPI_商店ID = CLng(DEC_X(ComboAPID.SelectedValue))
                my商店號碼 = iAPI_商店ID.ToString
            End If



            Dim kc_client As ShopeeSdkV2.Client = Nothing
            ' On success, kc_client must come back as a ready client. A False result aborts with
            ' the message in ierrmsg, before any write.
            If Not fun_蝦皮AsscessToken(kc_client, pub_E蝦皮_EZID_V2, iAPI_商店ID, pub_E蝦皮_EZkey_V2, ierrmsg) Then
                Err.Description = ierrmsg
                Err.Raise(1)
            End If

            Dim item_count As Integer = 0
            Dim iSn As Integer = 0
            Dim Tim1 As String = ""
            Dim iUpdate_time_from As Int64 = 0
            Dim iUpdate_time_to As Int64 = 0
            Dim iSum As Decimal
            Dim mydata As ShopeeSdkV2.Models.Product.GetItemList.GetItemListResponse
            Dim myStatus As New List(Of ShopeeSdkV2.Models.Product.GetItemList.EnumItemStatus)
            Dim iNext_cursor As Integer
            Dim myDay As DateTime

            ' The filter applies only when both strings are non-blank. Button3 passes empty
            ' strings, which selects the call without time arguments.
            If strDay1.Trim <> "" And strDay2.Trim <> "" Then
                If IsDate(Day1.Text) = False Then
                    Err.Description = "日期格式請輸入正確"
                    Err.Raise(1)
                End If
                If IsDate(Day2.Text) = False Then
                    Err.Description = "日期格式請輸入正確"
                    Err.Raise(1)
                End If
                ' For example, a difference of 14 days passes and a difference of 15 days is
                ' rejected. Math.Abs makes the order of the two dates irrelevant here, and the
                ' next check rejects a reversed range.
                If (Math.Abs(DateDiff(DateInterval.Day, CDate(Day1.Text), CDate(Day2.Text)))) >= 15 Then
                    Err.Description = "【蝦皮官方】規範,日期區間最大 15 天"
                    Err.Raise(1)
                End If
                If (DateDiff(DateInterval.Day, CDate(Day1.Text), CDate(Day2.Text))) < 0 Then
                    Err.Description = "日期區間 終止小於起始日"
                    Err.Raise(1)
                End If
                myDay = DateTime.Parse(Day1.Text)
                ' The window runs from 00:00:00 on Day1 to 23:59:59 on Day2, and both ends are
                ' converted to Unix seconds for the API.
                Tim1 = myDay.ToString("yyyy/MM/dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture)
                myDay = DateTime.Parse(Day2.Text)
                Dim Tim2 As String = myDay.ToString("yyyy/MM/dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture)
                iUpdate_time_from = ToUnixTime(CDate(Tim1))
                iUpdate_time_to = ToUnixTime(CDate(Tim2))
            Else
                ' 0 for both ends means no time filter. The check below tests both values to
                ' choose the GetItemList call without time arguments.
                iUpdate_time_from = 0
                iUpdate_time_to = 0
            End If

            iSum = 0
            mydata = New ShopeeSdkV2.Models.Product.GetItemList.GetItemListResponse

            ' "B" and "C" are not among the choices Load adds to the combo. Any value other than
            ' A, B, C or D, including the empty "both" value, maps to Normal.
            Select Case ComboItemType.SelectedValue
                Case "A"
                    myStatus.Add(ShopeeSdkV2.Models.Product.GetItemList.EnumItemStatus.Normal)
                Case "B"
                    myStatus.Add(ShopeeSdkV2.Models.Product.GetItemList.EnumItemStatus.Banned)
                Case "C"
                    myStatus.Add(ShopeeSdkV2.Models.Product.GetItemList.EnumItemStatus.SellerDelete)
                Case "D"
                    myStatus.Add(ShopeeSdkV2.Models.Product.GetItemList.EnumItemStatus.Unlist)
                Case Else
                    myStatus.Add(ShopeeSdkV2.Models.Product.GetItemList.EnumItemStatus.Normal)
            End Select


            ' This first call, with offset 0 and a page of 100, is used only to read total_count.
            ' The loop below requests offset 0 again.
            If iUpdate_time_from = 0 And iUpdate_time_to = 0 Then
                mydata = kc_client.GetItemList(myStatus, item_count, 100)
            Else
                mydata = kc_client.GetItemList(myStatus, item_count, 100, iUpdate_time_from, iUpdate_time_to)
            End If

            ' At 200 or more main items, the interactive mode asks whether to continue, while
            ' batch mode (leMsgBox False) raises. For example, 250 items in a single-shop run
            ' produce a prompt, but in a multi-shop run they produce an error line.
            If CDBL_X(mydata.response.total_count) >= 200 Then
                If leMsgBox Then
                    If MsgBox_fw("【主商品】資料筆數總共 " & mydata.response.total_count & " 筆,資料數過多" & vbCrLf2 & "建議使用建立日期過濾" & vbCrLf2 & "是否繼續執行?", MsgBoxStyle.YesNo, PuMsgHand) = MsgBoxResult.No Then
                        ' Jumps out of the Try, so Finally still resets the progress display. The
                        ' function returns True with both messages empty.
                        GoTo endsub
                    End If
                Else
                    Err.Description = "【主商品】資料筆數總共 " & mydata.response.total_count & " 筆資料數過多,[多選]與[狀態:上架/下架商品]無法執行,請各自單獨執行!!"
                    Err.Raise(1)
                End If
            Else
                If CDBL_X(mydata.response.total_count) = 0 Then
                    Err.Description = "此條件下!!蝦皮官網無資料可讀取!!"
                    Err.Raise(1)
                End If
            End If


            ' Progress is counted in main items: Maximum is the total plus one, and the loop adds
            ' one per main item.
            If Not Panel2.Visible Then
                Panel2.Visible = True
                Label14.Text = (mydata.response.total_count)
                ProgressBar1.Maximum = mydata.response.total_count + 1
                ProgressBar1.Minimum = 0
                ProgressBar1.Value = 0
                Application.DoEvents()
            End If
            iNext_cursor = 0
            mystrA01_In = ""
            ' Both fields are reset here, so each fetch starts from an empty list of TBA171 keys
            ' and item rows.
            my_tbitem.Clear()

            ' Pages through the list with an offset that grows by 100 and stops once has_next_page
            ' is not True. For example, with a total of 250 the offsets are 0, 100 and 200, and
            ' the third page reports no next page.
            While item_count <= 99999999
                If iUpdate_time_from = 0 And iUpdate_time_to = 0 Then
                    mydata = kc_client.GetItemList(myStatus, item_count, 100)
                Else
                    mydata = kc_client.GetItemList(myStatus, item_count, 100, iUpdate_time_from, iUpdate_time_to)
                End If

                ' Each listed item is fetched again through GetItemBaseInfo, one id per call, to
                ' get its SKU, name, price and model flag.
                For i As Integer = 0 To mydata.response.item.Count - 1
                    Dim ic04 As String = ""
                    iSn = iSn + 1
                    Label11.Text() = iSn
                    Application.DoEvents()

                    Dim myItemID As New List(Of Long)
                    myItemID.Add(mydata.response.item(i).item_id)

                    Dim resp As New ShopeeSdkV2.Models.Product.GetItemBaseInfo.GetItemBaseInfoResponse
                    resp = kc_client.GetItemBaseInfo(myItemID)
                    ' Inferred as Double, and reused for each model's price.
                    Dim amount = 0.0

                    If resp.response.item_list.Count > 0 Then

                        ' An item without models becomes one row with variation_id "0". An item
                        ' with models is expanded into one row per model.
                        If Not resp.response.item_list(0).has_model Then
                            Dim drow As DataRow
                            drow = mydt_APIItem.NewRow
                            iSum = iSum + 1
                            amount = 0.0
                            ' Uses the original_price of the first price_info entry, or 0 when the
                            ' item has no price entries.
                            If resp.response.item_list(0).price_info.Count > 0 Then
                                amount = CDBL_X(resp.response.item_list(0).price_info(0).original_price)
                            End If

                            ' Cleared so that mydt_APIItem holds exactly one row. mydt2蝦皮API and
                            ' up_平台資訊_API_ITEMAll read only Rows(0).
                            mydt_APIItem.Clear()

                            drow("sn") = iSn
                            drow("item_id") = resp.response.item_list(0).item_id
                            drow("item_sku") = resp.response.item_list(0).item_sku
                            drow("item_name") = resp.response.item_list(0).item_name
                            drow("variation_id") = "0"
                            drow("variation_sku") = ""
                            drow("variation_name") = ""
                            drow("price") = amount.ToString

                            mydt_APIItem.Rows.Add(drow)


                            Dim dr_my As DataRow = my_tbitem.NewRow
                            dr_my("sn") = iSn
                            dr_my("item_id") = resp.response.item_list(0).item_id
                            dr_my("item_sku") = resp.response.item_list(0).item_sku
                            dr_my("item_name") = resp.response.item_list(0).item_name
                            dr_my("variation_id") = "0"
                            dr_my("variation_sku") = ""
                            dr_my("variation_name") = ""
                            dr_my("price") = amount.ToString
                            my_tbitem.Rows.Add(dr_my)

                            ' ic04 comes back as the TBA171 A01 key of the mapping row; a failed
                            ' write raises an error. It is appended quoted and comma-separated to
                            ' mystrA01_In.
                            mydt2蝦皮API(mydt_APIItem, ic04, iAPI_商店ID)
                            If mystrA01_In.Trim = "" Then
                                mystrA01_In = mystrA01_In & String.Format("{0}", SqlInsert(ic04))
                            Else
                                mystrA01_In = mystrA01_In & String.Format(",{0}", SqlInsert(ic04))
                            End If
                        Else


                            Dim model_v2 As New ShopeeSdkV2.Models.Product.GetModelList.GetModelListResponse
                            ' Returns every model of the item together with its tier_variation
                            ' option lists, which are used to build the display name.
                            model_v2 = kc_client.GetModelList(resp.response.item_list(0).item_id)
                            ' The second panel shows progress across this item's models. It is
                            ' reset and hidden after the models are processed.
                            Panel22.Visible = True
                            LabList1.Text = "0"
                            LabList2.Text = (model_v2.response.model.Count)
                            ProgressBar2.Maximum = model_v2.response.model.Count + 1
                            ProgressBar2.Minimum = 0
                            ProgressBar2.Value = 0
                            Application.DoEvents()
                            For i_model As Integer = 0 To model_v2.response.model.Count - 1
                                iSum = iSum + 1
                                Dim item_variation_name As String = ""
                                Dim a1item_variation_name As String = ""
                                Dim item_variation_name2 As String = ""
                                Dim a1 As New ShopeeSdkV2.Models.Product.GetModelList.GetModelListResponse._Response._Model
                                a1 = model_v2.response.model(i_model)
                                Try

                                    ' Each model's tier_index gives an option index for each tier.
                                    ' For example, tier_index [1,0] with tier 0 options [Red,
                                    ' Blue] and tier 1 options [S, M] gives "Blue" and "S", joined
                                    ' below as "Blue,S". An index out of range is swallowed and
                                    ' leaves that part blank.
                                    For itier_index As Integer = 0 To a1.tier_index.Count - 1
                                        Select Case itier_index
                                            Case 0
                                                a1item_variation_name = model_v2.response.tier_variation(itier_index).option_list(a1.tier_index(itier_index)).option
                                            Case 1
                                                item_variation_name2 = model_v2.response.tier_variation(itier_index).option_list(a1.tier_index(itier_index)).option
                                        End Select
                                    Next
                                Catch

                                End Try

                                item_variation_name = a1item_variation_name
                                If item_variation_name.Trim <> "" And item_variation_name2.Trim <> "" Then
                                    item_variation_name = item_variation_name & "," & item_variation_name2
                                End If


                                amount = 0.0
                                If a1.price_info.Count > 0 Then
                                    amount = CDBL_X(a1.price_info(0).original_price)
                                End If

                                mydt_APIItem.Clear()
                                Dim drow As DataRow
                                drow = mydt_APIItem.NewRow
                                drow("sn") = iSn
                                drow("item_id") = resp.response.item_list(0).item_id
                                drow("item_sku") = resp.response.item_list(0).item_sku
                                drow("item_name") = resp.response.item_list(0).item_name
                                ' The model id is stored as the variation id, so TBA171 holds one
                                ' row per model, keyed by the pair of item id and model id.
                                drow("variation_id") = a1.model_id
                                drow("variation_sku") = a1.model_sku
                                drow("variation_name") = item_variation_name
                                drow("price") = amount.ToString
                                mydt_APIItem.Rows.Add(drow)


                                Dim dr_my As DataRow = my_tbitem.NewRow

                                dr_my("sn") = iSn
                                dr_my("item_id") = resp.response.item_list(0).item_id
                                dr_my("item_sku") = resp.response.item_list(0).item_sku
                                dr_my("item_name") = resp.response.item_list(0).item_name
                                dr_my("variation_id") = a1.model_id
                                dr_my("variation_sku") = a1.model_sku
                                dr_my("variation_name") = item_variation_name
                                dr_my("price") = amount.ToString
                                my_tbitem.Rows.Add(dr_my)


                                ' Writes or updates this model's TBA171 row in the same way as for
                                ' an item without models, and collects the returned key.
                                mydt2蝦皮API(mydt_APIItem, ic04, iAPI_商店ID)
                                If mystrA01_In.Trim = "" Then
                                    mystrA01_In = mystrA01_In & String.Format("{0}", SqlInsert(ic04))
                                Else
                                    mystrA01_In = mystrA01_In & String.Format(",{0}", SqlInsert(ic04))
                                End If


                                ProgressBar2.Value = ProgressBar2.Value + 1
                                LabList1.Text = i_model + 1


                                ' Handles UI events on every second model only, which lowers the
                                ' cost on items with many models while keeping the form
                                ' responsive.
                                If ProgressBar2.Value Mod 2 = 0 Then
                                    Application.DoEvents()
                                End If
                            Next

                            ProgressBar2.Maximum = 0
                            ProgressBar2.Minimum = 0
                            ProgressBar2.Value = 0
                            Panel22.Visible = False
                            Application.DoEvents()
                        End If
                    End If
                    ' Counts main items only, so the ProgressBar1 increments match the Maximum set
                    ' from total_count.
                    iNext_cursor = iNext_cursor + 1
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    Label11.Text = iNext_cursor.ToString
                    Application.DoEvents()

                Next
                item_count = item_count + 100
                ' The offset is advanced before the check, so the value is already correct if
                ' another page follows.
                If mydata.response.has_next_page <> True Then Exit While
            End While
            ' iSum counts the rows written: one per item without models plus one per model.
            refOKmsg = "成功讀取 " & iSum & "筆，蝦皮商品資料。"
        Catch ex As Exception
            ' Err reflects the exception caught here, so SDK and database errors also reach the
            ' caller as text.
            referrmsg = Err.Description


        Finally

            ' Runs on every exit, including errors and the early GoTo, so a later fetch in a
            ' multi-shop loop starts with the progress display hidden and reset.
            ProgressBar1.Maximum = 0
            ProgressBar1.Minimum = 0
            ProgressBar1.Value = 0
            Panel2.Visible = False
            Panel22.Visible = False

        End Try
endsub:
        Return True
    End Function


    ''' <summary>
    ''' Resolves a system product code for the single row in bydt_APIItem and records the mapping.
    ''' It tries, in order: the code already stored in TBA171 for this item, model and shop, then
    ''' the processed item_sku, then the processed variation_sku, then a lookup by id. Each later
    ''' step runs only while the code is still blank. The TBA171 key is returned in ref平台商品碼.
    ''' </summary>
    Private Sub mydt2蝦皮API(ByVal bydt_APIItem As DataTable, ByRef ref平台商品碼 As String, ByVal long平台帳號 As Long)
        Dim strSQL As String = ""
        Dim Mydt_data As New DataTable
        Dim rtExistflag As String = ""
        Dim rtA01 As String = ""
        Dim tbFields As String = ""
        Dim ErrMsg As String = ""
        Dim filenameorg As String = ""   '檔案名稱
        Dim tmpitem_id As String = ""
        Dim tmpitem_idKey As String = ""
        Dim tmpitem_sku As String = ""
        Dim tmpvariation_id As String = ""
        Dim tmpvariation_sku As String = ""

        Dim tmpitem_name As String = ""
        Dim tmpvariation_name As String = ""
        Dim strEZA01 As String = ""
        Dim strEZA02 As String = ""
        Dim strEZC04N As String = ""



        ' Cleared first so that the caller never sees a key left over from a previous row if this
        ' row raises.
        ref平台商品碼 = ""


        tmpitem_id = Trim(bydt_APIItem.Rows(0)("item_id"))
        tmpitem_name = Trim(bydt_APIItem.Rows(0)("item_name"))
        tmpitem_idKey = Trim(bydt_APIItem.Rows(0)("item_id"))
        tmpvariation_id = Trim(bydt_APIItem.Rows(0)("variation_id"))
        tmpvariation_name = Trim(bydt_APIItem.Rows(0)("variation_name"))
        tmpitem_sku = Trim(bydt_APIItem.Rows(0)("item_sku"))
        tmpvariation_name = Trim(bydt_APIItem.Rows(0)("variation_name"))
        tmpvariation_sku = Trim(bydt_APIItem.Rows(0)("variation_sku"))
        ''檢查trba171 是否已有對應COLC02 與 COLC03資料 有ajax 資料

        strSQL = ""
        tbFields = ""
        rtExistflag = ""
        rtA01 = ""

        ' Matches on item id, model id, platform and shop together. Only C01 is used from the
        ' result, and a blank C01 leaves the fallbacks below to run.
        strSQL = " select a.A01,a.C01,b.C01 as ItemName from TBA171 a left join TBA011 b on a.C01=b.A01"
        strSQL = strSQL & String.Format(" where a.C02={0}", SqlInsert(tmpitem_idKey))
        strSQL = strSQL & String.Format(" and a.C03={0}", SqlInsert(tmpvariation_id))
        strSQL = strSQL & String.Format(" and a.C13={0}", SqlInsert("shopee"))
        strSQL = strSQL & String.Format(" and a.C14={0}", SqlInsert(long平台帳號))
        Dim dt171 As New DataTable
        dt171 = AdoConn1.GetDataTable(AdoConn1, strSQL, ErrMsg)
        ' A query error is raised, so one failing lookup ends the whole fetch in fun_讀取蝦皮API_V2.
        If ErrMsg.Trim <> "" Then
            Err.Description = ErrMsg
            Err.Raise(1)
        End If
        If dt171.Rows.Count > 0 Then
            If Trim(dt171.Rows(0)("C01") & "") <> "" Then
                strEZA01 = Trim(dt171.Rows(0)("C01") & "")
            End If
        End If
        dt171.Clear()

        If strEZA01.Trim = "" Then
            If tmpitem_sku.Trim <> "" Then
                filenameorg = tmpitem_sku
                ' The SKU text passes through fun_代碼加工_符號_蝦皮API with myInfileFlag before
                ' fun_myGet_Item_蝦皮API looks up strEZA01, strEZA02 and strEZC04N.
                fun_代碼加工_符號_蝦皮API(myInfileFlag, filenameorg)
                fun_myGet_Item_蝦皮API("", "", filenameorg, tmpitem_id, "", "", strEZA01, strEZA02, strEZC04N, "")
            End If
        End If
        If strEZA01.Trim = "" Then
            If tmpvariation_sku.Trim <> "" Then
                filenameorg = tmpvariation_sku
                fun_代碼加工_符號_蝦皮API(myInfileFlag, filenameorg)
                fun_myGet_Item_蝦皮API("", "", filenameorg, tmpitem_id, "", "", strEZA01, strEZA02, strEZC04N, "")
            End If
        End If
        If strEZA01.Trim = "" Then
            filenameorg = tmpitem_id
            fun_代碼加工_符號_蝦皮API(myInfileFlag, filenameorg)
            ' A main item (model id "0") is looked up with its item id as the key and a blank
            ' model id. A model is looked up with a blank item key and its model id. For example,
            ' item 555 with model 0 gives keys "555" and "", while item 555 with model 777 gives
            ' "" and "777".
            If tmpvariation_id.Trim = "0" Then
                tmpvariation_id = ""
            Else
                tmpitem_idKey = ""
            End If
            fun_myGet_Item_蝦皮API(tmpitem_idKey, tmpitem_idKey, filenameorg, tmpitem_id, tmpvariation_name, tmpitem_name, strEZA01, strEZA02, strEZC04N, tmpvariation_id)
        End If






        Dim strA01 As String = ""

        ' On failure the error message is raised to the caller.
        If up_平台資訊_API_ITEMAll(bydt_APIItem, "shopee", strEZA01, strEZA02, strEZC04N, strA01, ErrMsg, long平台帳號) = False Then
            Err.Description = ErrMsg
            Err.Raise(1)
        End If
        ' The key belongs to either the existing TBA171 row or the one just inserted.
        ref平台商品碼 = strA01

    End Sub

    ''' <summary>
    ''' Inserts or updates the TBA171 row for the single item or model in bydt_APIItem, inside its
    ''' own transaction. An existing row gets only its changed columns rewritten. A new row gets a
    ''' key from pub_get蝦皮EZItemCode plus a matching TBA172 price row. Any failure rolls back, puts
    ''' the message in referrmsg and returns False.
    ''' </summary>
    Private Function up_平台資訊_API_ITEMAll(ByVal bydt_APIItem As DataTable, ByVal by平台代碼 As String, ByRef refEz商品ID As String, ByRef refEz商品名稱 As String, ByRef refEz組合品 As String, ByRef ref系統平台商品編碼 As String, ByRef referrmsg As String, ByVal long平台帳號 As Long) As Boolean
        referrmsg = ""
        up_平台資訊_API_ITEMAll = False
        Dim strSQL As String = ""
        Dim tbFields As String = ""
        Dim varItem_id As String = Trim(bydt_APIItem.Rows(0)("item_id"))
        Dim varvariation_id As String = Trim(bydt_APIItem.Rows(0)("variation_id"))
        Dim vartItem_name As String = ""
        Dim varEz色碼 As String = ""
        Dim varEz尺寸 As String = ""

        ' Names and SKUs are cut to 255 characters, both before the comparisons below and before
        ' they are written.
        Dim varvariation_name As String = Microsoft.VisualBasic.Left(Trim(bydt_APIItem.Rows(0)("variation_name")), 255)
        Dim varitem_sku As String = Microsoft.VisualBasic.Left(Trim(bydt_APIItem.Rows(0)("item_sku")), 255)
        Dim varvariation_sku As String = Microsoft.VisualBasic.Left(Trim(bydt_APIItem.Rows(0)("variation_sku")), 255)
        Dim vartEzItem_name As String = ""
        Dim varItemPric As Decimal = DEC_X(Trim(bydt_APIItem.Rows(0)("price")))
        Dim varEZC09 As Decimal = DEC_X(Trim(bydt_APIItem.Rows(0)("price")))

        If Fun_Days.PuC873 = "A" Then
        End If
        ' A blank variation name marks a main item, which uses the item name for both names. For a
        ' model, the system-side name is the item name, an underscore and the model name. For
        ' example, "Shirt" and "Blue,S" give "Shirt_Blue,S".
        If Trim(Trim(bydt_APIItem.Rows(0)("variation_name"))) = "" Then
            '主商品
            vartItem_name = Microsoft.VisualBasic.Left(Trim(bydt_APIItem.Rows(0)("item_name")), 255)
            vartEzItem_name = Microsoft.VisualBasic.Left(Trim(bydt_APIItem.Rows(0)("item_name")), 255)
        Else
            '商品選項
            vartItem_name = Microsoft.VisualBasic.Left(Trim(bydt_APIItem.Rows(0)("item_name")), 255)
            vartEzItem_name = Microsoft.VisualBasic.Left(Trim(bydt_APIItem.Rows(0)("item_name")) & "_" & Trim(bydt_APIItem.Rows(0)("variation_name")), 255)
        End If

        '查詢平台檔 資料。
        AdoConn1.objCmd.Transaction = AdoConn1.Cn.BeginTransaction()
        Dim rtmydt As New DataTable
        Dim rtErr As String = ""
        Try
            If (CDBL_X(varItemPric) = 0) Then
                varItemPric = varEZC09
            End If

            ' This lookup matches item id, model id and platform but not shop. If such a row
            ' exists, its C14 is rewritten below to the shop being read.
            strSQL = " select A01,C01,C07,C08,C09,C10,C11,C14 from TBA171 "
            strSQL = strSQL & String.Format(" where C02={0}", SqlInsert(varItem_id))
            strSQL = strSQL & String.Format(" and C03={0}", SqlInsert(varvariation_id))
            strSQL = strSQL & String.Format(" and C13={0}", SqlInsert(by平台代碼))

            rtmydt = AdoConn1.GetDataTable(AdoConn1, strSQL, rtErr)
            If rtmydt.Rows.Count > 0 Then

                If (varitem_sku.Trim = "" And varvariation_sku.Trim = "") = False Then
                    If Trim(rtmydt.Rows(0)("C01")) = "" Then
                    Else
                        If refEz商品ID.Trim = "" Then
                        End If
                    End If
                End If

                strSQL = " update TBA171 set "
                Dim strUP As String = ""
                ' Builds the SET list from changed columns only, and strUP becomes a comma after
                ' the first one. For example, if only C07 and C10 differ, the statement becomes
                ' "set C07=…, C10=…". The C01 comparison ignores case.
                If (Trim(rtmydt.Rows(0)("C01"))).ToUpper <> Trim(refEz商品ID).ToUpper Then
                    strSQL = strSQL & String.Format(strUP & " C01={0}", SqlInsert(refEz商品ID))
                    strUP = ","
                End If

                If Trim(rtmydt.Rows(0)("C07")) <> Trim(vartItem_name) Then
                    strSQL = strSQL & String.Format(strUP & " C07={0}", SqlInsert(vartItem_name))
                    strUP = ","
                End If
                If Trim(rtmydt.Rows(0)("C08")) <> Trim(varitem_sku) Then
                    strSQL = strSQL & String.Format(strUP & " C08={0}", SqlInsert(varitem_sku))
                    strUP = ","
                End If
                If Trim(rtmydt.Rows(0)("C09")) <> Trim(varvariation_sku) Then
                    strSQL = strSQL & String.Format(strUP & " C09={0}", SqlInsert(varvariation_sku))
                    strUP = ","
                End If
                If Trim(rtmydt.Rows(0)("C10")) <> Trim(varvariation_name) Then
                    strSQL = strSQL & String.Format(strUP & " C10={0}", SqlInsert(varvariation_name))
                    strUP = ","
                End If
                If Trim(rtmydt.Rows(0)("C11")) <> Trim(vartEzItem_name) Then
                    strSQL = strSQL & String.Format(strUP & " C11={0}", SqlInsert(vartEzItem_name))
                    strUP = ","
                End If

                If Trim(rtmydt.Rows(0)("C14")) <> Trim(long平台帳號.ToString) Then
                    strSQL = strSQL & String.Format(strUP & " C14={0}", SqlInsert(long平台帳號.ToString))
                    strUP = ","
                End If

                strSQL = strSQL & String.Format(" where A01={0}", SqlInsert(rtmydt.Rows(0)("A01")))
                ' The update runs only when at least one column changed. The existing key is
                ' returned either way.
                If strUP.Trim <> "" Then
                    AdoConn1.objCmd.CommandText = strSQL
                    AdoConn1.objCmd.ExecuteNonQuery()

                End If
                ref系統平台商品編碼 = Trim(rtmydt.Rows(0)("A01"))

            Else

                '新增一筆平台商品
                Dim strA01 As String = ""
                ' A False result from pub_get蝦皮EZItemCode raises, which rolls back and returns
                ' False through the Catch below.
                If pub_get蝦皮EZItemCode(strA01, rtErr) = False Then
                    Err.Description = rtErr
                    Err.Raise(1)
                End If

                ' Lists 26 columns, and the values below match them one for one. C01 is the system
                ' code, C02 and C03 are the item and model ids, C12 is the price, C13 the
                ' platform, C14 the shop and C17 the creation timestamp.
                tbFields = "A01,C01,C02,C03,C04,C05,C06,C07,C08,C09,C10,C11,C12,C13,C14,C15,C16,C17,C18,C19,C20,C21,C22,C23,C24,C25"

                strSQL = "insert into TBA171 (" & tbFields & ") values("
                strSQL = strSQL & String.Format("{0}", SqlInsert(strA01))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(refEz商品ID))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(varItem_id))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(varvariation_id))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(""))  'C04
                strSQL = strSQL & String.Format(",{0}", SqlInsert(""))  'C05
                strSQL = strSQL & String.Format(",{0}", SqlInsert(""))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(vartItem_name))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(varitem_sku))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(varvariation_sku))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(varvariation_name))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(vartEzItem_name))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(varItemPric.ToString, 1))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(by平台代碼))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(long平台帳號.ToString))

                strSQL = strSQL & String.Format(",{0}", SqlInsert(""))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(""))


                strSQL = strSQL & String.Format(",{0}", SqlInsert(getDayyyyy_MM_dd_HH_mm_ss))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(""))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(""))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(""))
                strSQL = strSQL & String.Format(",{0}", SqlInsert("0", 1))
                strSQL = strSQL & String.Format(",{0}", SqlInsert("0", 1))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(""))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(""))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(""))
                strSQL = strSQL & ")"
                AdoConn1.objCmd.CommandText = strSQL
                AdoConn1.objCmd.ExecuteNonQuery()

                '建立主檔無條碼的資料
                strSQL = String.Format(" delete from TBA172 where A01={0}", SqlInsert(strA01))
                AdoConn1.objCmd.CommandText = strSQL
                AdoConn1.objCmd.ExecuteNonQuery()
                ' Lists nine columns: the key, four zero numeric fields, the price in C05 and
                ' three blank fields.
                tbFields = "A01,C01,C02,C03,C04,C05,C06,C07,C08"
                strSQL = "insert into TBA172 (" & tbFields & ") values("
                strSQL = strSQL & String.Format("{0}", SqlInsert(strA01))
                strSQL = strSQL & String.Format(",{0}", SqlInsert("0", 1))
                strSQL = strSQL & String.Format(",{0}", SqlInsert("0", 1))
                strSQL = strSQL & String.Format(",{0}", SqlInsert("0", 1))
                strSQL = strSQL & String.Format(",{0}", SqlInsert("0", 1))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(varItemPric.ToString, 1))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(""))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(""))
                strSQL = strSQL & String.Format(",{0}", SqlInsert(""))
                strSQL = strSQL & ")"
                AdoConn1.objCmd.CommandText = strSQL
                AdoConn1.objCmd.ExecuteNonQuery()
                ref系統平台商品編碼 = strA01
            End If


            ' Commits the TBA171 update or the TBA171 and TBA172 inserts together.
            AdoConn1.objCmd.Transaction.Commit()
        Catch ex As Exception
            ' After the rollback, the caller mydt2蝦皮API turns the False result into a raised error
            ' carrying this message.
            AdoConn1.objCmd.Transaction.Rollback()
            referrmsg = Err.Description
            Return False
        End Try


        up_平台資訊_API_ITEMAll = True


    End Function

    Private Sub LinkLabel2_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

    End Sub

    Private Sub Day1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Day1.DoubleClick
        ' Read-only date boxes ignore the double-click. Otherwise the date picker opens with the
        ' current text.
        If Day1.ReadOnly Then Exit Sub
        Day1.Text = SelectDate(Day1.Text, "", False, False, False)
    End Sub

    Private Sub Day2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Day2.DoubleClick
        If Day2.ReadOnly Then Exit Sub
        Day2.Text = SelectDate(Day2.Text, "", False, False, False)

    End Sub

    ''' <summary>
    ''' Reads products within the date window. GroupBox1 is disabled for the duration of the run and
    ''' re-enabled in Finally, even after an error.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GroupBox1.Enabled = False
        Dim mysb As New System.Text.StringBuilder


        Try


            ' The dates are validated here before any fetch, so a bad range is reported once
            ' rather than once per shop and status. fun_讀取蝦皮API_V2 repeats the same checks for
            ' each call.
            If IsDate(Day1.Text) = False Then
                Err.Description = "日期格式請輸入正確"
                Err.Raise(1)
            End If
            If IsDate(Day2.Text) = False Then
                Err.Description = "日期格式請輸入正確"
                Err.Raise(1)
            End If

            ''API規範要小於14天，實際是包含起始及結束日，等於15天
            If (Math.Abs(DateDiff(DateInterval.Day, CDate(Day1.Text), CDate(Day2.Text)))) >= 15 Then
                Err.Description = "【蝦皮官方】規範,日期區間最大 15 天"
                Err.Raise(1)
            End If


            If (DateDiff(DateInterval.Day, CDate(Day1.Text), CDate(Day2.Text))) < 0 Then
                Err.Description = "日期區間 終止小於起始日"
                Err.Raise(1)
            End If
            ' A hidden TxtType means single-shop mode, where a shop must be selected in ComboAPID.
            If TxtType.Visible = False Then
                If Trim(ComboAPID.SelectedValue & "") = "" Then
                    Err.Description = "必須選擇畫面上【蝦皮商店】" & vbCrLf2 & "才能【取得商品】"
                    Err.Raise(1)

                End If
            End If


            Dim strTextE As String = ""
            Dim strValueE As String = ""

            ' strTextE is split on commas below, and each piece is set as ComboAPID's
            ' SelectedValue, so it must hold shop values.
            gItemTypeAll_PrnfromGetvalue(ComboAPID, TxtType, strTextE, strValueE, False)


            Dim errMsgAll As String = ""
            Dim errMsg As String = ""
            ' Batch mode runs when several shops are chosen or the status is "both". Each fetch
            ' then runs with leMsgBox False, and its message becomes one line of a combined
            ' report.
            If TxtType.Visible = True Or Trim(ComboItemType.SelectedValue) = "" Then
                Dim iC14 As String = ComboAPID.SelectedValue
                Dim iC12 As String = ComboItemType.SelectedValue
                Dim mydtA As String() = Split(strTextE, ",")
                For dti As Integer = 0 To mydtA.Length - 1
                    Dim mysC14() As String
                    ' A blank status expands to A then D for each shop. For example, two shops
                    ' give four fetches.
                    If iC12.Trim = "" Then
                        ReDim mysC14(1)
                        mysC14(0) = "A"
                        mysC14(1) = "D"
                    Else
                        ReDim mysC14(0)
                        mysC14(0) = iC12
                    End If

                    If Trim(mydtA(dti)) <> "" Then
                        For dtK As Integer = 0 To mysC14.Length - 1
                            ComboItemType.SelectedValue = mysC14(dtK)
                            ' Setting SelectedValue can raise SelectedIndexChanged and clear
                            ' TxtType. mydtA was split before the loop, so the set of shops
                            ' iterated does not change.
                            ComboAPID.SelectedValue = Trim(mydtA(dti))
                            ' errMsg receives the success text (refOKmsg) and errMsgAll the error
                            ' text, so every fetch adds a line to the report.
                            fun_讀取蝦皮API_V2(Day1.Text, Day2.Text, False, errMsg, errMsgAll)
                            If errMsg.Trim <> "" Or errMsgAll.Trim <> "" Then
                                If errMsg.Trim <> "" Then
                                    ' Line breaks are removed so that each fetch stays on one line
                                    ' of the report.
                                    errMsg = errMsg.Replace(vbCrLf, "")
                                End If
                                If errMsgAll.Trim <> "" Then
                                    errMsgAll = errMsgAll.Replace(vbCrLf, "")
                                End If
                                mysb.AppendLine("商店:【" & Trim(ComboAPID.Text) & "】狀態【" & ComboItemType.Text & "】" & errMsg & errMsgAll)
                            End If
                        Next
                    End If

                Next

                ' Restores the selections the user had before the loop changed them.
                ComboAPID.SelectedValue = iC14
                ComboItemType.SelectedValue = iC12

                Try
                    If mysb.Length > 0 Then
                        fun_sbTxtopen(fw("各商店訊息!!"), mysb)
                    End If
                Catch ex As Exception

                End Try

            Else
                ' Single mode passes leMsgBox True, so a large result asks for confirmation
                ' instead of failing. The success text is shown if present, and otherwise the
                ' error text.
                fun_讀取蝦皮API_V2(Day1.Text, Day2.Text, True, errMsg, errMsgAll)
                If errMsg.Trim <> "" Then
                    MsgBox(errMsg)
                Else
                    If errMsgAll.Trim <> "" Then
                        MsgBox(errMsgAll)
                    End If
                End If
            End If


        Catch ex As Exception
            MsgBox_fw(Err.Description)
        Finally


            GroupBox1.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Reads products without a date window. Its logic matches Button2 except that the date checks
    ''' are skipped and empty date strings are passed, which selects the GetItemList call without
    ''' time filtering.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        GroupBox1.Enabled = False
        Dim mysb As New System.Text.StringBuilder
        Try


            Dim strTextE As String = ""
            Dim strValueE As String = ""

            gItemTypeAll_PrnfromGetvalue(ComboAPID, TxtType, strTextE, strValueE, False)


            Dim errMsgAll As String = ""
            Dim errMsg As String = ""
            If TxtType.Visible = True Or Trim(ComboItemType.SelectedValue) = "" Then
                Dim iC14 As String = ComboAPID.SelectedValue
                Dim iC12 As String = ComboItemType.SelectedValue
                Dim mydtA As String() = Split(strTextE, ",")
                For dti As Integer = 0 To mydtA.Length - 1
                    Dim mysC14() As String
                    If iC12.Trim = "" Then
                        ReDim mysC14(1)
                        mysC14(0) = "A"
                        mysC14(1) = "D"
                    Else
                        ReDim mysC14(0)
                        mysC14(0) = iC12
                    End If

                    If Trim(mydtA(dti)) <> "" Then
                        For dtK As Integer = 0 To mysC14.Length - 1
                            ComboItemType.SelectedValue = mysC14(dtK)
                            ComboAPID.SelectedValue = Trim(mydtA(dti))
                            ' errMsg receives the success text and errMsgAll the error text, so
                            ' each fetch adds one report line.
                            fun_讀取蝦皮API_V2("", "", False, errMsg, errMsgAll)
                            If errMsg.Trim <> "" Or errMsgAll.Trim <> "" Then
                                If errMsg.Trim <> "" Then
                                    errMsg = errMsg.Replace(vbCrLf, "")
                                End If
                                If errMsgAll.Trim <> "" Then
                                    errMsgAll = errMsgAll.Replace(vbCrLf, "")
                                End If
                                mysb.AppendLine("商店:【" & Trim(ComboAPID.Text) & "】狀態【" & ComboItemType.Text & "】" & errMsg & errMsgAll)
                            End If
                        Next
                    End If

                Next

                ' Puts back the shop and status the user had before the batch loop.
                ComboAPID.SelectedValue = iC14
                ComboItemType.SelectedValue = iC12

                Try
                    If mysb.Length > 0 Then
                        fun_sbTxtopen(fw("各商店訊息!!"), mysb)
                    End If
                Catch ex As Exception

                End Try

            Else
                ' Single mode with leMsgBox True, so 200 or more items prompt for confirmation
                ' instead of raising.
                fun_讀取蝦皮API_V2("", "", True, errMsg, errMsgAll)
                If errMsg.Trim <> "" Then
                    MsgBox(errMsg)
                Else
                    If errMsgAll.Trim <> "" Then
                        MsgBox(errMsgAll)
                    End If
                End If
            End If


        Catch ex As Exception
            MsgBox_fw(Err.Description)
        Finally


            GroupBox1.Enabled = True
        End Try
    End Sub
End Class
