' Applies automatic item discounts and paired-promotion pricing to two line-item DataTables,
' called mydt2 and mydt3, editing them in place. Kindofftable prices single lines from a discount
' table keyed by item code. comp_start runs the pairing pipeline only when three settings allow
' it, and first rejects tables that fail two validation checks. It then calls comp_set1 to load
' every matching pairing rule from the database into comptb, and comp_set2 to split multi-quantity
' lines into single-unit lines. Next it runs comp_add_set1, comp_set3, comp_set4 and comp_set5 in
' that order; comptb must be filled before comp_set3 and comp_set5 read it. Error text travels
' back to the caller through msgx.
Imports System.Windows.Forms
Imports EZTSlogic.NumberTobig
Imports EZTSlogic.PostDataToWebsite
Imports EZTSlogic.SendEmail
Imports EZTSlogic.GOOGLEAPI
Imports EZTSlogic.GASTTEXT
Imports EZTSlogic.ShoppingCar
Imports EZTSlogic.FInvoice
Imports EZTSlogic.fifoDLL

Imports Shopee_Sdk_Ver2

Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.HPSF
Imports NPOI.POIFS
Imports NPOI.Util

Imports ShopeeSDK
Imports MomoSDK
Imports System.Globalization.CultureInfo

Partial Module Fun_App
   ''' <summary>
   ''' Prices each eligible tbd line from its best tboff entry and returns True when at least one
   ''' line was changed. type1 "A" uses the mydt2 column layout: C02 is price, C22 is quantity, C03
   ''' is amount, C07 is percent and C18 is the note. Any other type1 uses the mydt3 layout: C03 is
   ''' price, C02 is quantity, C04 is amount, C06 is percent and C11 is the note.
   ''' </summary>
   Function Kindofftable(ByVal type1 As String, ByRef tboff As DataTable,
                        ByRef tbd As DataTable, By倉庫代號 As String) As Boolean
      ' An empty tbd returns False before offtoTBop is called, so nothing is reset.
      If tbd.Rows.Count = 0 Then Return False

      '-- 先把比對用的tboff 回復折扣
      '-- 配對折扣前點 回復一次
      Dim datafind As Boolean : datafind = False

      '--有時 ofc170可能想結帳直接要帶出折扣所以 原來在呼叫這函數前都有先呼叫offtoTBop
      offtoTBop(type1, tbd, By倉庫代號, False, -1, False, True, pub_價別)
      Dim I As Integer
      '--
      If type1 = "A" Then
         '--
         For I = 0 To tbd.Rows.Count - 1
            ' Lines with C15 filled are never discounted here.
            If tbd.Rows(I)("C15").ToString.Trim <> "" Then Continue For
            ' Lines whose note already contains the add-on, gift or manual-discount marker keep
            ' their price.
            If InStr_fw(tbd.Rows(I)("C18").ToString.Trim, pub_加購品) <> 0 Or
               InStr_fw(tbd.Rows(I)("C18").ToString.Trim, pub_贈品) <> 0 Or
               InStr_fw(tbd.Rows(I)("C18").ToString.Trim, pub_手動折扣) <> 0 Then
               Continue For
            End If
            '-- 配對折扣前先找可以給折扣
            tboff.DefaultView.RowFilter = "A01='" & Replace(tbd.Rows(I)("C01").ToString.Trim, "'", "''") & "'"
            ' Matches are sorted by A03 descending, so only the first row (the highest A03) is
            ' applied to the line.
            tboff.DefaultView.Sort = "A03 desc "
            If tboff.DefaultView.Count = 0 Then
               ' The filter is cleared before skipping so the next line, and any later user of
               ' tboff's default view, starts unfiltered.
               tboff.DefaultView.RowFilter = ""
               Continue For
            End If
            '--
            If tboff.DefaultView(0)("類別").ToString = "A" Then
               ' A percent entry applies only while the line is still at 100. For example, C03 200
               ' with 數據 90 gives C03 180, and because C07 is then 90, later calls skip the line.
               If tbd.Rows(I)("C07").ToString.Trim = "100" Then
                  tbd.Rows(I)("C07") = tboff.DefaultView(0)("數據").ToString
                  '--
                  tbd.Rows(I)("C03") = tbd.Rows(I)("C03") * tbd.Rows(I)("C07") / 100
                  '--
                  tbd.Rows(I)("C18") = tboff.DefaultView(0)("ps1").ToString
                  '--
                  datafind = True
               End If
            Else
               ' Other entries set a fixed unit price and recompute the amount. For example, 數據 50
               ' with C22 3 gives C03 150; the percent is then forced back to 100.
               tbd.Rows(I)("C02") = tboff.DefaultView(0)("數據").ToString()
               tbd.Rows(I)("C03") = Convert.ToDouble(tbd.Rows(I)("C02")) * Convert.ToDouble(tbd.Rows(I)("C22"))
               '--
               tbd.Rows(I)("C18") = tboff.DefaultView(0)("ps1").ToString()
               '--
               tbd.Rows(I)("C07") = "100"
               datafind = True
               '--
            End If

            ' The sort is left in place; only the filter is cleared.
            tboff.DefaultView.RowFilter = ""
         Next
      Else
         For I = 0 To tbd.Rows.Count - 1
            ' Lines with a non-empty percent (C06 of this layout) are skipped here, because this
            ' branch tests C07.
            If tbd.Rows(I)("C07").ToString.Trim <> "" Then Continue For
            If InStr_fw(tbd.Rows(I)("C11").ToString.Trim, pub_加購品) <> 0 Or
               InStr_fw(tbd.Rows(I)("C11").ToString.Trim, pub_贈品) <> 0 Or
               InStr_fw(tbd.Rows(I)("C11").ToString.Trim, pub_手動折扣) <> 0 Then
               Continue For
            End If

            '-- 配對折扣前先找可以給折扣
            tboff.DefaultView.RowFilter = "A01='" & Replace(tbd.Rows(I)("C01").ToString.Trim, "'", "''") & "'"
            tboff.DefaultView.Sort = "A03 desc  "
            If tboff.DefaultView.Count = 0 Then
               tboff.DefaultView.RowFilter = ""
               Continue For
            End If
            '--
            If tboff.DefaultView(0)("類別").ToString = "A" Then
               ' This is the same percent rule on the other layout: C04 200 with 數據 80 gives C04
               ' 160.
               If tbd.Rows(I)("C06").ToString.Trim = "100" Then
                  tbd.Rows(I)("C06") = tboff.DefaultView(0)("數據").ToString
                  '--
                  tbd.Rows(I)("C04") = tbd.Rows(I)("C04") * tbd.Rows(I)("C06") / 100
                  '--
                  tbd.Rows(I)("C11") = tboff.DefaultView(0)("ps1").ToString
                  '--
                  datafind = True
               End If
            Else
               ' The fixed price goes to C03, and the amount is price times C02. For example, 40 ×
               ' 2 gives C04 80.
               tbd.Rows(I)("C03") = tboff.DefaultView(0)("數據").ToString
               tbd.Rows(I)("C04") = Convert.ToDouble(tboff.DefaultView(0)("數據").ToString) * Convert.ToDouble(tbd.Rows(I)("C02"))
               '--
               tbd.Rows(I)("C11") = tboff.DefaultView(0)("ps1").ToString
               '--
               tbd.Rows(I)("C06") = "100"
               datafind = True
            End If
            tboff.DefaultView.RowFilter = ""
         Next
      End If
      '--
      If datafind = True Then
         Return True
      Else
         Return False
      End If
   End Function

   ''' <summary>
   ''' Returns True only when every pipeline step succeeds. Failures inside the Try are raised with
   ''' Err.Raise(1) carrying msgx, so the Catch returns the step's own message.
   ''' </summary>
   Function comp_start(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, ByRef DB As ClassDB, ByRef DataGridView1 As DataGridView, ByRef DataGridView2 As DataGridView, ByRef ComboC05 As ComboBox, ByVal ItemColImage As Integer, ByRef msgx As String, ByVal By倉庫代號 As String, Optional ByVal resetps As Boolean = False, Optional ByVal ps1 As Boolean = True, Optional ByRef re_msg As Boolean = False, Optional ByVal bydec匯率 As Decimal = 1) As Boolean
      ' When any of the three settings disallows pairing, the function returns False with an empty
      ' msgx and re_msg untouched.
      If PuC29 <> "Y" Then
         msgx = ""
         Return False
      End If
      If Pub_compro_use = False Then
         msgx = ""
         Return False
      End If

      '--找出 26.B 類
      If PuC113 <> "A" Then
         msgx = ""
         Return False
      End If

      Try
         ' re_msg is set True only for these two validation failures, not for the setting exits or
         ' later step errors.
         If comp_set0(mydt2, mydt3) = False Then
            msgx = fw("服務或商品數量有小數點,無法執行")
            re_msg = True
            Return False
         End If
         If comp_set00(mydt2, mydt3) = False Then
            msgx = fw("商品或服務數量超過15") & strNewLine2 &
                  fw("無法自動計算") & pub_配對折扣 & strNewLine2 &
                  fw("請使用上方功能列【") & pub_配對折扣 & fw("】按鈕，手動代入") & pub_配對折扣 & "。"
            re_msg = True
            Return False
         End If


         ' Pending edits are ended before resetps or any pairing step reads the tables.
         end_edit_mydt(mydt2, mydt3)
         '--重設ps1
         If resetps = True Then
            If comp_set0_1(mydt2, mydt3) = False Then '將價格 數量 重新代入ps1 add G1D Datetime
               msgx = fw("初始化錯誤")
               Return False
            End If
         End If
         ' comptb is filled by comp_set1 and later read by comp_set3 and comp_set5.
         Dim comptb As New DataTable

         '--配對後產生的折扣
         If comp_set1(mydt2, mydt3, comptb, DB, msgx, bydec匯率) = False Then
            ' Setting Err.Description before Err.Raise is what lets the Catch recover the step's
            ' message.
            Err.Description = msgx
            Err.Raise(1)
         End If

         '--配對贈品 數量要對齊 代入金額 回寫ps1
         If comp_set2(mydt2, mydt3, msgx) = False Then
            Err.Description = msgx
            Err.Raise(1)
         End If

         ' compfa2 starts with two empty string columns, prono1 and times1, and is only passed
         ' into comp_set3.
         Dim compfa2 As New DataTable
         compfa2.Columns.Add("prono1", GetType(System.String))
         compfa2.Columns.Add("times1", GetType(System.String))
         '-- 一些設定
         '--配對贈品之後有些欄位要設定
         If comp_add_set1(mydt2, mydt3, msgx) = False Then
            Err.Description = msgx
            Err.Raise(1)
         End If

         '-- 配對後 加給贈品 組成ps1 bydec匯率是單頭匯率 傳進comp_set3要把匯率轉乘字
         If comp_set3(mydt2, mydt3, comptb, compfa2, msgx, ComboC05, DataGridView1, DataGridView2, ItemColImage, By倉庫代號, bydec匯率) = False Then
            Err.Description = msgx
            Err.Raise(1)
         End If

         '--配對後庫存不足地令回復ps1
         If comp_set4(mydt2, mydt3, DataGridView1, DataGridView2, ItemColImage, msgx) = False Then
            Err.Description = msgx
            Err.Raise(1)
         End If


         '--重整明細
         If comp_set5(mydt2, mydt3, comptb, msgx) = False Then
            Err.Description = msgx
            Err.Raise(1)
         End If

         compfa2.Rows.Clear()
         compfa2.Dispose()
      Catch ex As Exception
         ' The Catch reads Err.Description, not ex.Message, so it returns the text placed there
         ' before the raise.
         msgx = Err.Description
         Return False
      End Try
      Return True
   End Function


   ''' <summary>
   ''' Loads into comptb every pairing-rule line belonging to any rule that references an eligible
   ''' item of either table. It converts amount lines by bydec匯率 and runs inside a transaction on
   ''' DB.Cn.
   ''' </summary>
   Function comp_set1(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, ByRef comptb As DataTable, ByRef DB As ClassDB, ByRef msgx As String, ByVal bydec匯率 As Decimal) As Boolean
      Dim projno As String = ""
      Dim qq As String = ""
      Dim mSql As String = ""
      Dim i As Integer = 0

      Try
         '--
         If mydt2.Rows.Count <> 0 Then
            ' Only mydt2 lines with C19, C18 and C15 all blank take part. Their C01 codes are
            ' quoted and comma-joined, so P1 and O'K become 'P1','O''K'.
            For i = 0 To mydt2.Rows.Count - 1
               If mydt2.Rows(i)("C19").ToString.Trim = "" And mydt2.Rows(i)("C18").ToString.Trim = "" And mydt2.Rows(i)("C15").ToString.Trim = "" Then
                  projno = projno & "'" & Replace(mydt2.Rows(i)("C01").ToString, "'", "''") & "',"
               End If
            Next i

            ' An empty list becomes '' so the IN clause stays valid SQL and matches no real code.
            If projno = "" Then
               projno = "''"
            Else
               projno = Left(projno, Len(projno) - 1)
            End If
         Else
            projno = "''"
         End If
         '--
         If mydt3.Rows.Count <> 0 Then
            ' mydt3 lines take part only when C17, C12, C11 and C10 are all blank.
            For i = 0 To mydt3.Rows.Count - 1
               If mydt3.Rows(i)("C17").ToString.Trim = "" And mydt3.Rows(i)("C12").ToString.Trim = "" And mydt3.Rows(i)("C11").ToString.Trim = "" And mydt3.Rows(i)("C10").ToString.Trim = "" Then
                  qq = qq & "'" & Replace(mydt3.Rows(i)("C01").ToString, "'", "''") & "',"
               End If
            Next i

            If qq = "" Then
               qq = "''"
            Else
               qq = Left(qq, Len(qq) - 1)
            End If
         Else
            qq = "''"
         End If

         DB.objCmd.Transaction = DB.Cn.BeginTransaction
         ' Rule ids are collected in two ways: A03 'D' lines are matched against mydt2 codes, and
         ' A03 'B' lines against mydt3 codes. Both sets go into the temp table t1.
         mSql = "select distinct a1.A01 into " & Ft_TableTemp("t1") & " from ( select distinct a.A01 " & _
                      " from TBA011PrTyX a inner join TBA011PrX b on a.A01 = b.A01 where b.A03= 'D' and b.A02 in (" & projno & ")" & _
               " union select distinct a.A01 " & _
                      " from TBA011PrTyX a inner join TBA011PrX b on a.A01 = b.A01 where b.A03= 'B' and b.A02 in (" & qq & ") " & _
               " ) as a1"
         Exec_Sql(DB, mSql)

         ' The query returns all lines of each matched rule, not only the matching ones. It adds
         ' bingo1 set to 0, bingo2 set to 'N', and the rule header's C01 as name.
         mSql = "select b.*, "
         mSql &= Ft_Cdbl("0") & " as bingo1,"
         mSql &= "'N' as bingo2,"
         mSql &= "a.C01 as name "
         mSql &= " from TBA011PrTyX a inner join TBA011PrX b on a.A01 = b.A01"
         mSql &= " where b.A01 in (select A01 from " & Ft_TableTemp("t1") & ")"

         comptb.Clear()
         '--
         If Fun_GetData(DB, mSql, comptb) Then
            For j As Integer = 0 To comptb.Rows.Count - 1
               ' Amount-type lines (C03 "B") are divided by the rate and rounded to PuC748 places.
               ' For example, C01 300 at rate 30 gives 10; a rate of 1 leaves them unchanged.
               If comptb.Rows(j)("C03").ToString.Trim = "B" AndAlso bydec匯率 <> 1 Then '金額 要再除以匯率
                  comptb.Rows(j)("C01") = RoundS(comptb.Rows(j)("C01") / bydec匯率, PuC748)
               End If
            Next
         End If

         ' The temp table is dropped inside the same transaction before the commit.
         mSql = " Drop Table " & Ft_TableTemp("t1") & ""
         Exec_Sql(DB, mSql)

         DB.objCmd.Transaction.Commit()
      Catch ex As Exception
         ' Any failure rolls back the temp table and returns Err.Description in msgx.
         DB.objCmd.Transaction.Rollback()
         Err.Description = Err.Description
         msgx = Err.Description
         Return False
      End Try
      Return True
   End Function

   ''' <summary>
   ''' Replaces each undiscounted, unmarked multi-quantity line in both tables with that many
   ''' single-unit lines. Pairing can then treat every unit separately.
   ''' </summary>
   Private Function comp_set2(ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, ByRef msgx As String) As Boolean
      '--配對贈品 數量要對齊 代入金額 回寫ps1
      Dim newdt2 As New DataTable
      Dim newdt3 As New DataTable
      Dim i As Integer = 0
      Dim i2 As Integer = 0
      Try
         '-- 配對 贈品
         mydt2.DefaultView.RowFilter = "C22 > 1 and (C02 * C22)  =C03 and C07=100 and Trim(IsNull(C18,''))='' and Trim(IsNull(C15,'')) =''"
         ' The filter picks mydt2 lines with quantity over 1, amount equal to price × quantity,
         ' percent 100, and blank C18 and C15. ToTable takes a snapshot copy before the originals
         ' are removed.
         newdt2 = mydt2.DefaultView.ToTable
         mydt2.DefaultView.RowFilter = ""
         If newdt2.Rows.Count <> 0 Then


            ' Rows are removed from the end backwards so that RemoveAt does not shift rows not yet
            ' visited. The test repeats the view filter row by row.
            For i = mydt2.Rows.Count - 1 To 0 Step -1
               If Convert.ToDouble(mydt2.Rows(i)("C22")) > 1 And CDbl(mydt2.Rows(i)("C02")) * CDbl(mydt2.Rows(i)("C22")) = CDbl(mydt2.Rows(i)("C03")) And mydt2.Rows(i)("C07") = 100 And mydt2.Rows(i)("C18").ToString.Trim = "" And mydt2.Rows(i)("C15").ToString.Trim = "" Then
                  mydt2.Rows.RemoveAt(i)
               End If
            Next i

            '--------------

            For i = 0 To newdt2.Rows.Count - 1
               ' A quantity of 3 yields three new rows. Convert.ToInt32 rounds, and comp_start has
               ' already run comp_set0, whose failure reports fractional quantities.
               Dim number As Integer = Convert.ToInt32(newdt2.Rows(i)("C22"))
               For i2 = 1 To number Step 1
                  Dim drx As DataRow = mydt2.NewRow
                  drx("G1D") = newdt2.Rows(i)("G1D")
                  drx("C01") = newdt2.Rows(i)("C01")
                  drx("C01Name") = newdt2.Rows(i)("C01Name")
                  drx("C02") = newdt2.Rows(i)("C02")
                  ' Each unit row's amount is its unit price. For example, C02 50 with C22 3 and
                  ' C03 150 becomes three rows with C03 50 and C22 1.
                  drx("C03") = newdt2.Rows(i)("C02")
                  drx("C07") = 100
                  drx("C09") = newdt2.Rows(i)("C09")
                  drx("C10") = newdt2.Rows(i)("C10")
                  drx("C15") = newdt2.Rows(i)("C15")
                  drx("C17") = newdt2.Rows(i)("C17")
                  drx("C04") = newdt2.Rows(i)("C04")
                  drx("C04Name") = newdt2.Rows(i)("C04Name")

                  drx("C18") = newdt2.Rows(i)("C18")
                  drx("C19") = newdt2.Rows(i)("C19")
                  drx("C20") = newdt2.Rows(i)("C20")
                  drx("C21") = newdt2.Rows(i)("C21")
                  drx("C22") = 1
                  drx("C23") = newdt2.Rows(i)("C23")
                  drx("A03") = newdt2.Rows(i)("A03")
                  drx("G1Flag") = newdt2.Rows(i)("G1Flag")
                  ' DefAmt is copied only when the column exists at a position other than the
                  ' first.
                  If mydt2.Columns.IndexOf("DefAmt") > 0 Then
                     drx("DefAmt") = newdt2.Rows(i)("DefAmt")
                  End If
                  ' New rows are appended at the end of mydt2, so the split lines move after the
                  ' untouched lines.
                  mydt2.Rows.Add(drx)
               Next
            Next
         End If
         '-- 配對加贈
         mydt3.DefaultView.RowFilter = "C02 > 1 and (C03 * C02 )=C04 and C06=100 and Trim(IsNull(C11,''))='' and Trim(IsNull(C10,''))='' and Trim(IsNull(C17,''))=''"
         ' mydt3 uses its own layout: quantity C02 over 1, amount C04 equal to C03 × C02, percent
         ' C06 100, and blank C11, C10 and C17.
         newdt3 = mydt3.DefaultView.ToTable
         mydt3.DefaultView.RowFilter = ""
         If newdt3.Rows.Count <> 0 Then

            ' Removal runs backwards here as well, repeating the filter in code.
            For i = mydt3.Rows.Count - 1 To 0 Step -1
               If Convert.ToDouble(mydt3.Rows(i)("C02")) > 1 And CDbl(mydt3.Rows(i)("C03")) * CDbl(mydt3.Rows(i)("C02")) = CDbl(mydt3.Rows(i)("C04")) And mydt3.Rows(i)("C06") = 100 And mydt3.Rows(i)("C11").ToString.Trim = "" And mydt3.Rows(i)("C10").ToString.Trim = "" And mydt3.Rows(i)("C17").ToString.Trim = "" Then
                  mydt3.Rows.RemoveAt(i)
               End If
            Next i

            For i = 0 To newdt3.Rows.Count - 1
               ' Each mydt3 line of quantity n becomes n rows with C02 set to 1.
               Dim number As Integer = Convert.ToInt32(newdt3.Rows(i)("C02"))
               For i2 = 1 To number Step 1
                  Dim drx As DataRow = mydt3.NewRow
                  drx("G2D") = newdt3.Rows(i)("G2D")
                  drx("G2Image") = newdt3.Rows(i)("G2Image")
                  drx("C01") = newdt3.Rows(i)("C01")
                  drx("C01Name") = newdt3.Rows(i)("C01Name")
                  drx("C02") = 1
                  drx("Unit") = newdt3.Rows(i)("Unit")
                  drx("C03") = newdt3.Rows(i)("C03")
                  ' The amount is set to the unit price, so C03 30 with C02 2 gives two rows with
                  ' C04 30.
                  drx("C04") = newdt3.Rows(i)("C03")
                  drx("C06") = 100
                  drx("C07") = newdt3.Rows(i)("C07")
                  drx("C08") = newdt3.Rows(i)("C08")
                  drx("C10") = newdt3.Rows(i)("C10")
                  drx("C05") = newdt3.Rows(i)("C05")
                  drx("C05Name") = newdt3.Rows(i)("C05Name")
                  drx("kindid") = newdt3.Rows(i)("kindid")
                  drx("staffp") = newdt3.Rows(i)("staffp")

                  drx("C11") = newdt3.Rows(i)("C11")
                  drx("C12") = newdt3.Rows(i)("C12")
                  drx("C13") = newdt3.Rows(i)("C13")
                  drx("C14") = newdt3.Rows(i)("C14")
                  drx("C15") = newdt3.Rows(i)("C15")
                  drx("C16") = newdt3.Rows(i)("C16")

                  ' G2Flag and A03 are optional columns copied only when present, while DefAmt and
                  ' the other columns are always copied.
                  If mydt3.Columns.IndexOf("G2Flag") > 0 Then
                     drx("G2Flag") = newdt3.Rows(i)("G2Flag")
                  End If
                  If mydt3.Columns.IndexOf("A03") > 0 Then
                     drx("A03") = newdt3.Rows(i)("A03")
                  End If
                  drx("C17") = newdt3.Rows(i)("C17")
                  drx("C17List") = newdt3.Rows(i)("C17List")
                  drx("inv") = newdt3.Rows(i)("inv")
                  drx("ord") = newdt3.Rows(i)("ord")
                  drx("pur") = newdt3.Rows(i)("pur")
                  drx("DefAmt") = newdt3.Rows(i)("DefAmt")

                  drx("C19") = newdt3.Rows(i)("C19")
                  drx("C20") = newdt3.Rows(i)("C20")
                  drx("C21") = newdt3.Rows(i)("C21")
                  drx("C22") = newdt3.Rows(i)("C22")
                  drx("C23") = newdt3.Rows(i)("C23")
                  drx("C24") = newdt3.Rows(i)("C24")
                  drx("C25") = newdt3.Rows(i)("C25")

                  mydt3.Rows.Add(drx)
               Next
            Next
         End If

      Catch ex As Exception
         Err.Description = Err.Description
         msgx = Err.Description
         Return False
      End Try
      Return True


   End Function


End Module
