Imports ShopeeSdkV2.Enum

Imports NPOI.SS.Formula.Functions
Imports NPOI.OpenXmlFormats.Dml
Imports System.Drawing.Drawing2D
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.HSSF.Util
Imports NPOI
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.XSSF.UserModel
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography
Imports System.Drawing.Imaging

Partial Module Fun_App

    '櫥窗顯示用的群組功能
    Public Sub subGroupDT(ByRef mydt3 As DataTable, ByRef DataGridView2 As DataGridView, ItemColImage As Integer)
        Dim QueryConn3 As New DataTable

        ' This runs before the copy and the grouping, so any change it makes to mydt3 is what gets
        ' grouped.
        cls_c01name(mydt3)

        ' Copy and then clear keeps the full column schema with no rows, so NewRow below has every
        ' column assigned.
        QueryConn3 = mydt3.Copy
        QueryConn3.Rows.Clear()

        Dim Query2 As Object = From k As DataRow In mydt3.Rows
                               Group By G2D = k("G2D").ToString.Trim,
                                        C01 = k("C01").ToString.Trim,
                                        C01Name = k("C01Name").ToString.Trim,
                                        Unit = k("Unit").ToString.Trim,
                                        C03 = Convert.ToDouble(k("C03")).ToString.Trim,
                                        C06 = Convert.ToDouble(k("C06")).ToString.Trim,
                                        C07 = k("C07").ToString.Trim,
                                        C08 = k("C08").ToString.Trim,
                                        C10 = k("C10").ToString.Trim,
                                        C05 = k("C05").ToString.Trim,
                                        C05Name = k("C05Name").ToString.Trim,
                                        kindid = k("kindid").ToString.Trim,
                                        staffp = k("staffp").ToString.Trim,
                                        C11 = k("C11").ToString.Trim,
                                        C12 = k("C12").ToString.Trim,
                                        C14 = Convert.ToDouble(k("C14")).ToString.Trim,
                                        C15 = Convert.ToDouble(k("C15")).ToString.Trim,
                                        C16 = Convert.ToDouble(k("C16")).ToString.Trim,
                                        G2Flag = k("G2Flag").ToString.Trim,
                                        C17 = k("C17").ToString.Trim,
                                        C17List = k("C17List").ToString.Trim,
                                        DefAmt = k("DefAmt").ToString.Trim,
                                        C19 = k("C19").ToString.Trim,
                                        C20 = k("C20").ToString.Trim,
                                        C21 = k("C21").ToString.Trim,
                                        C22 = k("C22").ToString.Trim,
                                        C23 = k("C23").ToString.Trim,
                                        C24 = k("C24").ToString.Trim,
                                        C25 = k("C25").ToString.Trim & ""
                               Into Group,
                                    C02 = Sum(Convert.ToDouble(k("C02"))),
                                    C04 = Sum(Convert.ToDouble(k("C04"))),
                                    C13 = Max(Convert.ToInt64(k("C13").ToString.Replace("@", ""))),
                                    A03 = Min(CDBL_X(k("A03") & "")),
                                    inv = Min(CDBL_X(k("inv") & "")),
                                    ord = Min(CDBL_X(k("ord") & "")),
                                    pur = Min(CDBL_X(k("pur") & ""))
                               Select G2D,
                                      C01,
                                      C01Name,
                                      C02,
                                      Unit,
                                      C03,
                                      C04,
                                      C06,
                                      C07,
                                      C08,
                                      C10,
                                      C05,
                                      C05Name,
                                      kindid,
                                      staffp,
                                      C11,
                                      C12,
                                      C13,
                                      C14,
                                      C15,
                                      C16,
                                      G2Flag,
                                      A03,
                                      C17,
                                      C17List,
                                      inv,
                                      ord,
                                      pur,
                                      DefAmt,
                                      C19,
                                      C20,
                                      C21,
                                      C22,
                                      C23,
                                      C24,
                                      C25
                               Order By C13

        ' Query2 is declared As Object, so k and every member access below are late bound. The
        ' member names used here must match the Select names exactly, or the error only appears at
        ' run time.
        For Each k In Query2
            ' NewRow takes its columns from the emptied copy, so each name assigned below must
            ' exist in mydt3's schema.
            Dim MyRowX = QueryConn3.NewRow

            ' The key fields come back as trimmed strings, including the numeric ones. The DataRow
            ' converts them to the column types taken from mydt3 when they are assigned.
            MyRowX("G2D") = k.G2D
            ' The picture is not stored in the table. It is put straight into the grid cell after
            ' binding.
            MyRowX("G2Image") = Nothing
            MyRowX("C01") = k.C01
            MyRowX("C01Name") = k.C01Name
            ' C02 and C04 are the group totals, not the value of any single source row.
            MyRowX("C02") = k.C02
            MyRowX("Unit") = k.Unit
            MyRowX("C03") = k.C03
            MyRowX("C04") = k.C04
            MyRowX("C06") = k.C06
            MyRowX("C07") = k.C07
            MyRowX("C08") = k.C08
            MyRowX("C10") = k.C10
            MyRowX("C05") = k.C05
            MyRowX("C05Name") = k.C05Name
            MyRowX("kindid") = k.kindid
            MyRowX("staffp") = k.staffp
            MyRowX("C11") = k.C11
            MyRowX("C12") = k.C12
            ' This is the numeric maximum, so any "@" that was in the source C13 values is not
            ' carried into the grouped row.
            MyRowX("C13") = k.C13
            MyRowX("C14") = k.C14
            MyRowX("C15") = k.C15
            MyRowX("C16") = k.C16
            MyRowX("G2Flag") = k.G2Flag
            ' A03, inv, ord and pur each hold the smallest CDBL_X result in the group.
            MyRowX("A03") = k.A03
            MyRowX("C17") = k.C17
            MyRowX("C17List") = k.C17List
            MyRowX("inv") = k.inv
            MyRowX("ord") = k.ord
            MyRowX("pur") = k.pur
            MyRowX("DefAmt") = k.DefAmt
            MyRowX("C19") = k.C19
            MyRowX("C20") = k.C20
            MyRowX("C21") = k.C21
            MyRowX("C22") = k.C22
            MyRowX("C23") = k.C23
            MyRowX("C24") = k.C24
            MyRowX("C25") = k.C25

            ' Each group adds exactly one row, so the grouped table has as many rows as there were
            ' distinct key combinations.
            QueryConn3.Rows.Add(MyRowX)
        Next

        ' This sort replaces the Order By above: C13 ascending, then C12 descending.
        QueryConn3.DefaultView.[Sort] = "C13,C12 DESC"
        '圖示轉換
        mydt3 = QueryConn3.DefaultView.ToTable.Copy
        ' mydt3 is ByRef, so the caller's variable now refers to the grouped, sorted table. The
        ' grid is bound to this same table, which keeps grid row n and table row n in step for the
        ' image loop.
        DataGridView2.DataSource = mydt3
        ' The grid must finish binding here, before the loop, because the loop writes into
        ' DataGridView2.Rows by index.
        DataGridView2.Refresh()

        ' The loop is driven by the table's row count, not the grid's. Any extra new-entry row in
        ' the grid therefore gets no image.
        For n As Integer = 0 To mydt3.Rows.Count - 1
            ' The flag is checked once per row. When it is False, nothing is written and the image
            ' column is left as binding left it.
            If PubItemImageShow = True Then
                ' There is no separator or extension. For example, C01 "A001" gives
                ' Apppath\Image\ItemA001.
                Dim imgPath = Apppath & "\Image\Item" & mydt3.Rows(n)("C01")
                ' The same file check runs for every row. Two grouped rows with the same C01 load
                ' the same picture twice.
                If My.Computer.FileSystem.FileExists(imgPath) Then
                    ' Reading the bytes first leaves the file unlocked. The stream stays open
                    ' because an image from FromStream needs it for its whole life.
                    Dim ImgByte As Byte() = My.Computer.FileSystem.ReadAllBytes(imgPath)
                    ' A separate MemoryStream is made for each row, so no two grid images share a
                    ' stream.
                    Dim st As New MemoryStream(ImgByte)
                    ' ItemColImage is a grid column index, not a table column name. The image goes
                    ' into the cell only, so a rebind or re-sort of the grid drops it.
                    DataGridView2.Rows(n).Cells(ItemColImage).Value = Image.FromStream(st)
                Else
                    ' The placeholder is shown when the item has no picture file.
                    DataGridView2.Rows(n).Cells(ItemColImage).Value = My.Resources.NotImages
                End If
            End If
        Next

    End Sub
End Module
