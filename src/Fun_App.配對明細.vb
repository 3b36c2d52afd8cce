' Manages add-on and gift lines produced by paired-discount sets in two detail tables: mydt2,
' whose C18 text and C22 quantity are used here, and mydt3, whose C11 text and C02 quantity are
' used. comp_add_set queries each selected set's components and sends kind D rows to
' comp_add_set_D and all others to comp_add_set_B, each of which inserts a tagged row at the top
' of its table. comp_add_set1 later removes rows carrying that tag, then calls mydt2_new and
' mydt3_new to refill a table left empty. comp_set00 and comp_set0 check the quantities in both
' tables.
Imports System.Windows.Forms
Imports NPOI
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.HSSF.Extractor
Imports NPOI.HSSF.Util
Imports System.IO

Partial Module Fun_App


    ''' <summary>
    ''' Returns False at the first mydt3 row whose C02 exceeds 15, or else at the first mydt2 row
    ''' whose C22 exceeds 15, and True otherwise, including when both tables are empty. Example: C02
    ''' values 3 and 16 give False at the second row, and mydt2 is not checked at all.
    ''' </summary>
    Private Function comp_set00(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable) As Boolean '判斷明細存在
        Dim mbb As Boolean, xi As Integer
        mbb = True
        For xi = 0 To mydt3.Rows.Count - 1
            If CDbl(mydt3.Rows(xi)("C02")) <= 15 Then
                mbb = True
            Else
                mbb = False
                Return mbb
            End If
        Next
        For xi = 0 To mydt2.Rows.Count - 1
            If CDbl(mydt2.Rows(xi)("C22")) <= 15 Then
                mbb = True
            Else
                mbb = False
                Return mbb
            End If
        Next
        Return mbb
    End Function
    ''' <summary>
    ''' Checks that every quantity is a whole number by comparing its Double value with its CInt
    ''' conversion, which rounds. 4.0 matches 4 and passes, while 2.5 becomes 2 and returns False.
    ''' It uses the same table order and early exit as comp_set00, and empty tables give True.
    ''' </summary>
    Private Function comp_set0(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable) As Boolean '判斷明細存在
        Dim mbb As Boolean, xi As Integer
        mbb = True
        For xi = 0 To mydt3.Rows.Count - 1
            If CDbl(mydt3.Rows(xi)("C02")) = CInt(mydt3.Rows(xi)("C02")) Then
                mbb = True
            Else
                mbb = False
                Return mbb
            End If
        Next
        For xi = 0 To mydt2.Rows.Count - 1
            If CDbl(mydt2.Rows(xi)("C22")) = CInt(mydt2.Rows(xi)("C22")) Then
                mbb = True
            Else
                mbb = False
                Return mbb
            End If
        Next
        Return mbb
    End Function

    ''' <summary>
    ''' Removes set-generated lines from both tables and returns True, or returns False with the
    ''' error text in msgx if anything throws.
    ''' </summary>
    Public Function comp_add_set1(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, ByRef msgx As String) As Boolean
        Dim xj As Integer = 0
        Try
            '刪除加購、贈品、配對
            For xj = mydt2.Rows.Count - 1 To 0 Step -1
                ' A row is removed only if its text holds the paired-discount marker and also the
                ' add-on or gift marker, which is the tag comp_add_set_D writes into C18. Looping
                ' from the last index down keeps RemoveAt from shifting rows not yet visited.
                If InStr_fw(mydt2.Rows(xj)("C18"), pub_配對折扣) <> 0 AndAlso (InStr_fw(mydt2.Rows(xj)("C18"), pub_加購品) <> 0 Or InStr_fw(mydt2.Rows(xj)("C18"), pub_贈品) <> 0) Then
                    mydt2.Rows.RemoveAt(xj)
                End If
            Next
            '新增明細空白一行
            mydt2_new(mydt2)
            '刪除加購、贈品、配對
            For xj = mydt3.Rows.Count - 1 To 0 Step -1
                ' Applies the same rule to mydt3's C11, matching the tag comp_add_set_B writes.
                If InStr_fw(mydt3.Rows(xj)("C11"), pub_配對折扣) <> 0 AndAlso (InStr_fw(mydt3.Rows(xj)("C11"), pub_加購品) <> 0 Or InStr_fw(mydt3.Rows(xj)("C11"), pub_贈品) <> 0) Then
                    mydt3.Rows.RemoveAt(xj)
                End If
            Next
            '新增明細空白一行
            mydt3_new(mydt3)
            Return True
        Catch ex As Exception
            Err().Description = Err().Description
            msgx = Err().Description
            Return False
        End Try
    End Function


    ''' <summary>
    ''' For each row of tbadd, holding a set number prono1 and a multiplier times1, loads the set's
    ''' components and adds them to the detail tables. It returns True at once when tbadd is empty,
    ''' and False with msgx set on any exception. by倉庫代號 picks the warehouse for stock figures and
    ''' bydec匯率 the exchange rate for prices.
    ''' </summary>
    Public Function comp_add_set(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, ByRef tbadd As DataTable, ByRef ComboC05 As System.Windows.Forms.ComboBox, ByRef DataGridView1 As System.Windows.Forms.DataGridView, ByRef DataGridView2 As System.Windows.Forms.DataGridView, ByRef ItemColImage As Integer, ByRef msgx As String, ByVal by倉庫代號 As String, ByVal bydec匯率 As Decimal) As Boolean
        Dim strx As String = ""
        Dim xj As Integer = 0
        Dim xk As Integer = 0
        Dim tb As DataTable
        If tbadd.Rows.Count = 0 Then
            Return True
        End If
        Try
            '利用暫存檔加入
            tb = New DataTable
            For xj = 0 To tbadd.Rows.Count - 1
                ' The first branch reads kind D components from TBA015 with a fixed staffp of 0
                ' and qty of 999999. The second reads kind B components from TBA011, with stock,
                ' order and purchase counts from TBB005 for the given warehouse and the unit name
                ' from TBA105. count1 is the component quantity times times1, so 2 per set with
                ' times1 3 gives 6. Quotes in the set number and warehouse are doubled.
                strx = "select a.A01 as compid,a.A02 as kind,a.A03 as proid,a.C01 * " & tbadd.Rows(xj).Item("times1").ToString() & " as count1,a.C08 as price1,b.C01 as C01name,b.C04 as kindid," & _
                " 0 as staffp,b.C02 as oprice1,999999 as qty,d.C01 as compname,'' as Unit,0 as ord,0 as pur" & _
                " from (TBA011PrAdd a inner join TBA015 b on a.A03 = b.A01) inner join TBA011PrTyX d on a.A01 = d.A01 where a.A01='" & Replace(tbadd.Rows(xj).Item("prono1").ToString.Trim, "'", "''") & "' and a.A02 ='D'" & _
                " union all " & _
                "select a.A01 as compid,a.A02 as kind,a.A03 as proid,a.C01 * " & tbadd.Rows(xj).Item("times1").ToString() & " as count1,a.C08 as price1,b.C01 as C01name,b.C04 as kindid,b.C06 as staffp,b.C09 as oprice1," & _
                MLogin.Ft_IIF_Isnull("c.C01", "0") & " as qty,d.C01 as compname," & MLogin.Ft_IIF_Isnull("x.C01", "''") & " as Unit," & MLogin.Ft_IIF_Isnull("c.C03", "0") & " as ord," & MLogin.Ft_IIF_Isnull("c.C04", "0") & " as pur" & _
                " from (((TBA011PrAdd a inner join TBA011 b on a.A03 = b.A01) left join (select A01,C01,C03,C04 from TBB005 where A03='" & Replace(by倉庫代號, "'", "''") & "') c on b.A01=c.A01) inner join TBA011PrTyX d on a.A01 = d.A01) left join TBA105 x on b.C07=x.A01 where a.A01='" & Replace(tbadd.Rows(xj).Item("prono1").ToString.Trim, "'", "''") & "' and a.A02 ='B'"
                ' Rows are handled in result order, but each is inserted at index 0, so the last
                ' component ends up first in its table.
                If Fun_GetData(AdoConn1, strx, tb) = True Then
                    '若有值  則開始匯入明細資料
                    For xk = 0 To tb.Rows.Count - 1
                        If tb.Rows(xk)("kind").ToString.Trim = "D" Then
                            comp_add_set_D(mydt2, tb, xk, ComboC05, bydec匯率)
                        Else
                            comp_add_set_B(mydt3, tb, xk, ComboC05, DataGridView2, ItemColImage, bydec匯率)
                        End If
                    Next
                End If
                ' Empties the shared tb before the next set's query.
                tb.Rows.Clear()
            Next

            Return True
        Catch ex As Exception
            Err().Description = Err().Description
            msgx = Err().Description
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds one mydt2 row from result row xj and inserts it at the top. The exchange-rate
    ''' conversion is written back into tbx. For example, 300 at rate 30 becomes 10, rounded per
    ''' PuC748, and with count1 of 2 the amount C03 is 20. oprice1 stays unconverted.
    ''' </summary>
    Private Sub comp_add_set_D(ByRef mydt2 As DataTable, ByRef tbx As DataTable, xj As Integer, ByRef ComboC05 As System.Windows.Forms.ComboBox, ByVal bydec匯率 As Decimal)
        Dim mydr As DataRow
        If bydec匯率 <> 1 Then
            tbx.Rows(xj)("price1") = RoundS(tbx.Rows(xj)("price1") / bydec匯率, PuC748)
        End If
        mydr = mydt2.NewRow()
        mydr("G1D") = "DL" '系統讀入，無作用 
        mydr("C01") = (tbx.Rows(xj)("proid")) '產品編號
        mydr("C01Name") = tbx.Rows(xj)("C01name").ToString.Trim
        mydr("C02") = (tbx.Rows(xj)("price1")) '單價
        mydr("C03") = CDbl(tbx.Rows(xj)("price1")) * CDbl(tbx.Rows(xj)("count1").ToString.Trim) '金額
        mydr("C07") = 100  '拆分
        mydr("C09") = ""  '折扣二   
        mydr("C10") = ""  '折扣三
        mydr("C15") = ""
        mydr("C17") = "" '委託營業員
        mydr("C04") = ComboC05.SelectedValue
        mydr("C04Name") = ComboC05.Text
        ' The tag starts with the gift prefix when the converted price is zero and the add-on
        ' prefix otherwise. It then holds the name, the paired-discount marker with the set name,
        ' the original price, and the add-on price only when nonzero. comp_add_set1 relies on
        ' these markers to remove the row.
        mydr("C18") = IIf(CDBL_X(tbx.Rows(xj)("price1")) = 0, pub_贈品 & ":", pub_加購品 & ":") & tbx.Rows(xj)("C01name").ToString.Trim & "[" & pub_配對折扣 & ":" & tbx.Rows(xj)("compname").ToString.Trim & "]" & fw("原單價:") & FormatRound(tbx.Rows(xj)("oprice1"), False) & " " & IIf(CDBL_X(tbx.Rows(xj)("price1")) = 0, "", fw("加購價:") & FormatRound(tbx.Rows(xj)("price1"), False))
        mydr("C19") = "" '備註二
        mydr("C20") = ctime4(0) '當日時間
        mydr("C21") = tbx.Rows(xj)("oprice1") '單價
        mydr("C22") = tbx.Rows(xj)("count1").ToString.Trim '數量
        mydr("C23") = 1 '單位
        mydr("A03") = 0
        mydr("G1Flag") = ""
        ' DefAmt keeps the converted add-on price, whereas comp_add_set_B stores the original
        ' price there.
        mydr("DefAmt") = tbx.Rows(xj)("price1")
        mydt2.Rows.InsertAt(mydr, 0)
    End Sub
    ''' <summary>
    ''' Builds one mydt3 row the same way, with quantity in C02, converted unit price in C03, and
    ''' the stock fields inv, ord and pur taken from the query, then inserts it at the top.
    ''' </summary>
    Private Sub comp_add_set_B(ByRef mydt3 As DataTable, ByRef tbx As DataTable, xj As Integer, ByRef ComboC05 As System.Windows.Forms.ComboBox, ByRef DataGridView2 As System.Windows.Forms.DataGridView, ByRef ItemColImage As Integer, ByVal bydec匯率 As Decimal)
        Dim mydr As DataRow
        Dim Filepath
        If bydec匯率 <> 1 Then
            tbx.Rows(xj)("price1") = RoundS(tbx.Rows(xj)("price1") / bydec匯率, PuC748)
        End If
        mydr = mydt3.NewRow()
        mydr("G2D") = "DL" '系統讀入，無作用 
        mydr("G2Image") = Nothing
        mydr("C01") = tbx.Rows(xj)("proid").ToString.Trim   '產品編號
        mydr("C01Name") = tbx.Rows(xj)("C01name").ToString.Trim
        mydr("C02") = tbx.Rows(xj)("count1").ToString.Trim '數量
        mydr("Unit") = tbx.Rows(xj)("Unit").ToString.Trim '單位
        mydr("C03") = tbx.Rows(xj)("price1") '單價
        mydr("C04") = CDbl(tbx.Rows(xj)("price1")) * CDbl(tbx.Rows(xj)("count1")) '金額 = 數量*單價
        mydr("C06") = 100  '折扣一
        mydr("C07") = "" '折扣二
        mydr("C08") = ""  '折扣三
        mydr("C10") = ""  '拆分
        mydr("C05") = ComboC05.SelectedValue
        mydr("C05Name") = ComboC05.Text
        mydr("kindid") = tbx.Rows(xj)("kindid")
        mydr("staffp") = tbx.Rows(xj)("staffp")
        ' Uses the same tag format as C18 in comp_add_set_D, so comp_add_set1 can find it in C11.
        mydr("C11") = IIf(CDBL_X(tbx.Rows(xj)("price1")) = 0, pub_贈品 & ":", pub_加購品 & ":") & tbx.Rows(xj)("C01name").ToString.Trim & "[" & pub_配對折扣 & ":" & tbx.Rows(xj)("compname").ToString.Trim & "]" & fw("原單價:") & FormatRound(tbx.Rows(xj)("oprice1"), False) & " " & IIf(CDBL_X(tbx.Rows(xj)("price1")) = 0, "", fw("加購價:") & FormatRound(tbx.Rows(xj)("price1"), False))
        mydr("C12") = ""  '摘要二
        mydr("C13") = ctime4(0) '備註
        mydr("C14") = 0 '數量轉換 
        mydr("C15") = 0 '數量所屬
        mydr("C16") = 1 '單位
        mydr("A03") = 0
        mydr("G2Flag") = ""
        mydr("C17") = ""
        mydr("C17List") = ""

        mydr("inv") = tbx.Rows(xj)("qty")
        mydr("ord") = tbx.Rows(xj)("ord")
        mydr("pur") = tbx.Rows(xj)("pur")

        mydr("DefAmt") = tbx.Rows(xj)("oprice1")
        mydr("C19") = ""  'C19 0
        mydr("C20") = ""  'C20 0
        mydr("C21") = ""  'C21 0
        mydr("C22") = ""  'C22 0
        mydr("C23") = ""  'C23 0
        mydr("C24") = 0  'C24 0
        mydr("C25") = 0  'C25 0
        mydt3.Rows.InsertAt(mydr, 0)

        ' Assumes DataGridView2 shows mydt3 in table order, so grid row 0 is the row just
        ' inserted. The image path is Apppath\Image\ followed by Item joined directly to the
        ' product number, and the NotImages resource is shown when that file does not exist.
        If PubItemImageShow = True Then

            Filepath = Apppath & "\Image\Item" & mydt3.Rows(0)("C01")
            If My.Computer.FileSystem.FileExists(Filepath) Then
                Dim byteArray() As Byte = My.Computer.FileSystem.ReadAllBytes(Filepath)
                ' The stream stays open because an image created by Image.FromStream needs its
                ' stream for as long as the image is used.
                Dim mstream As New System.IO.MemoryStream(byteArray)
                DataGridView2.Rows(0).Cells(ItemColImage).Value = System.Drawing.Image.FromStream(mstream)
            Else
                DataGridView2.Rows(0).Cells(ItemColImage).Value = My.Resources.NotImages
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a blank entry row only when mydt2 is empty, with quantity C22 defaulting to 1 and C07
    ''' to 100. A table that already has rows is left unchanged.
    ''' </summary>
    Public Sub mydt2_new(ByRef mydt2 As DataTable)
        Dim mydr As DataRow
        If mydt2.Rows.Count <= 0 Then
            mydr = mydt2.NewRow()
            mydr("G1D") = "DL" '系統讀入，無作用 
            mydr("C01") = "" '產品編號
            mydr("C01Name") = ""
            mydr("C02") = 0 '單價
            mydr("C03") = 0  '金額 
            mydr("C07") = 100  '拆分
            mydr("C09") = ""  '折扣二 
            mydr("C10") = ""  '折扣三
            mydr("C15") = ""
            mydr("C15Name") = ""
            mydr("C17") = "" '委託營業員
            mydr("C04") = "" '倉別代號
            mydr("C04Name") = ""
            mydr("C18") = ""
            mydr("C19") = "" '備註一一
            mydr("C20") = ctime4(0) '查價時間
            mydr("C21") = 0 '單價
            mydr("C22") = 1   '數量
            mydr("C23") = 0 '單位
            mydr("A03") = 0
            mydr("G1Flag") = ""
            mydr("DefAmt") = 0
            mydt2.Rows.Add(mydr)
        End If
    End Sub

End Module
