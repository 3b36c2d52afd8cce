' Saves the detail lines of one order, keyed by TxtA01's text and the selected value of the form's
' ComboA02, from the grids passed in as mydt2 and mydt3. It first takes its controls from
' whichever order-input form called it. It then fills three empty temporary tables, shaped like
' TBB010L, TBB011L and TBB011LGR, with insert statements, stock-checks them, and copies them over
' the order's live rows with a delete-then-insert. The order header in TBB009L then gets its
' totals recomputed from the temporary tables, which are dropped afterwards, and deposit handling
' and the UPCUSPS update run last. Every failure, raised or thrown, ends in the single Catch,
' which returns False with the message in cMsg.
Imports System.Data.OleDb
Imports System.Data.EZProvider
Imports EZTSlogic
Imports System.Text
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel
Imports NPOI.HSSF.Util
Imports System.Exception
Imports ShopeeAPI
Imports ShopeeAPI.Objects.Order
Imports NPOI.HSSF.Record.Formula.Functions
Imports System.Data.SqlClient
Imports ShopeeSDKV2.Controllers
Imports ShopeeSDKV2

Partial Module Fun_App2

    ''' <summary>
    ''' Returns True only when every step through UPCUSPS finishes. formx selects which form's
    ''' controls are read, mydt2 rows go to TBB010L, and mydt3 rows go either to TBB011L or into
    ''' mydt4. mydt4 is cleared and refilled here before being handed to
    ''' OrderIn_DtillUpdate_mydt4_ALL_TEST.
    ''' </summary>
    Public Function OrderIn_DtillUpdate(ByRef formx As Form, ByRef cMsg As String, ByRef DB As ClassDB,
                               ByRef mydt2 As DataTable, ByRef mydt3 As DataTable, ByRef mydt4 As DataTable) As Boolean

        Dim SqlStr As String = ""
        ' Set by each recognised form branch and passed only to tax1_訂單訂金 at the end.
        Dim REFDATA As String = ""

        ' These control references stay Nothing unless one of the form branches below assigns
        ' them.
        Dim TxtA01 As TextBox
        Dim TxtC13, Txttax1, Txttax2, txtC46 As TextBox, TxtC35, TxtC36, TxtC01, TxtC03 As TextBox
        Dim cmbC05, cmbC52, cmbC12, ComboC63 As ComboBox, TxtC37, TxtC38, TxtC39, TxtC40 As TextBox, TxtC41, TxtC49 As TextBox
        Dim TxtC50, TxtC51, TxtC04 As TextBox, TxtC24, TxtC25, TxtC26, txtPS, txtPS1 As TextBox

        ' Each branch tests formx.Name and then casts formx to the form type of that name, so the
        ' name test and the cast type must match.
        If formx.Name = "frmCustOrder" Then
        ElseIf formx.Name = "frmCustOrderInput" Then
            Dim MyF As frmCustOrderInput = formx
            TxtC13 = MyF.TxtC13
            Txttax1 = MyF.Txttax1
            Txttax2 = MyF.Txttax2
            txtC46 = MyF.txtC46
            TxtC35 = MyF.TxtC35
            TxtC36 = MyF.TxtC36
            TxtC01 = MyF.TxtC01
            TxtC03 = MyF.TxtC03
            cmbC05 = MyF.ComboC05
            cmbC52 = MyF.ComboC52
            cmbC12 = MyF.ComboA02
            ComboC63 = MyF.ComboC63
            TxtC37 = MyF.TxtC37
            TxtC38 = MyF.TxtC38
            TxtC39 = MyF.TxtC39
            TxtC40 = MyF.TxtC40
            TxtC41 = MyF.TxtC41
            TxtC49 = MyF.TxtC49
            TxtC50 = MyF.TxtC50
            TxtC51 = MyF.TxtC51
            TxtC04 = MyF.TxtC04
            ' TxtC15 is local to the branch and is only defaulted to "0", not read afterwards.
            Dim TxtC15 As TextBox = MyF.TxtC15
            TxtA01 = MyF.TxtA01
            TxtC24 = MyF.TxtC24
            TxtC25 = MyF.TxtC25
            TxtC26 = MyF.TxtC26
            txtPS = MyF.txtPS
            txtPS1 = MyF.txtPS1

            ' Blank amount boxes are written back as "0" on the form itself, so the later numeric
            ' comparison of TxtC25 and TxtC26 and the Txttax2 and txtC46 values passed to
            ' tax1_訂單訂金 never see empty text from these boxes.
            TxtC13.Text = IIf(MyF.TxtC13.Text = "", "0", MyF.TxtC13.Text)
            Txttax1.Text = IIf(MyF.Txttax1.Text = "", "0", MyF.Txttax1.Text)
            Txttax2.Text = IIf(MyF.Txttax2.Text = "", "0", MyF.Txttax2.Text)
            txtC46.Text = IIf(MyF.txtC46.Text = "", "0", MyF.txtC46.Text)

            TxtC35.Text = IIf(MyF.TxtC35.Text = "", "0", MyF.TxtC35.Text)
            TxtC36.Text = IIf(MyF.TxtC36.Text = "", "0", MyF.TxtC36.Text)
            TxtC15.Text = IIf(MyF.TxtC15.Text = "", "0", MyF.TxtC15.Text)
            TxtC25.Text = IIf(MyF.TxtC25.Text = "", "0", MyF.TxtC25.Text)
            TxtC26.Text = IIf(MyF.TxtC26.Text = "", "0", MyF.TxtC26.Text)

            REFDATA = Fun_frmAuto.fw("訂單")

        ElseIf formx.Name = "frmCustOrderInput2" Then
            ' Same bindings and defaults as the frmCustOrderInput branch; the form branches are
            ' copies of each other, so a control added to one must be added to each.
            Dim MyF As frmCustOrderInput2 = formx
            TxtC13 = MyF.TxtC13
            Txttax1 = MyF.Txttax1
            Txttax2 = MyF.Txttax2
            txtC46 = MyF.txtC46
            TxtC35 = MyF.TxtC35
            TxtC36 = MyF.TxtC36
            TxtC01 = MyF.TxtC01
            TxtC03 = MyF.TxtC03
            cmbC05 = MyF.ComboC05
            cmbC52 = MyF.ComboC52
            cmbC12 = MyF.ComboA02
            ComboC63 = MyF.ComboC63
            TxtC37 = MyF.TxtC37
            TxtC38 = MyF.TxtC38
            TxtC39 = MyF.TxtC39
            TxtC40 = MyF.TxtC40
            TxtC41 = MyF.TxtC41
            TxtC49 = MyF.TxtC49
            TxtC50 = MyF.TxtC50
            TxtC51 = MyF.TxtC51
            TxtC04 = MyF.TxtC04
            Dim TxtC15 As TextBox = MyF.TxtC15
            TxtA01 = MyF.TxtA01
            TxtC24 = MyF.TxtC24
            TxtC25 = MyF.TxtC25
            TxtC26 = MyF.TxtC26
            txtPS = MyF.txtPS
            txtPS1 = MyF.txtPS1

            TxtC13.Text = IIf(MyF.TxtC13.Text = "", "0", MyF.TxtC13.Text)
            Txttax1.Text = IIf(MyF.Txttax1.Text = "", "0", MyF.Txttax1.Text)
            Txttax2.Text = IIf(MyF.Txttax2.Text = "", "0", MyF.Txttax2.Text)
            txtC46.Text = IIf(MyF.txtC46.Text = "", "0", MyF.txtC46.Text)

            TxtC35.Text = IIf(MyF.TxtC35.Text = "", "0", MyF.TxtC35.Text)
            TxtC36.Text = IIf(MyF.TxtC36.Text = "", "0", MyF.TxtC36.Text)
            TxtC15.Text = IIf(MyF.TxtC15.Text = "", "0", MyF.TxtC15.Text)
            TxtC25.Text = IIf(MyF.TxtC25.Text = "", "0", MyF.TxtC25.Text)
            TxtC26.Text = IIf(MyF.TxtC26.Text = "", "0", MyF.TxtC26.Text)

            REFDATA = Fun_frmAuto.fw("訂單")

        ElseIf formx.Name = "frmCustOrderInput_API" Then
            Dim MyF As frmCustOrderInput_API = formx
            TxtC13 = MyF.TxtC13
            Txttax1 = MyF.Txttax1
            Txttax2 = MyF.Txttax2
            txtC46 = MyF.txtC46
            TxtC35 = MyF.TxtC35
            TxtC36 = MyF.TxtC36
            TxtC01 = MyF.TxtC01
            TxtC03 = MyF.TxtC03
            cmbC05 = MyF.ComboC05
            cmbC52 = MyF.ComboC52
            cmbC12 = MyF.ComboA02
            ComboC63 = MyF.ComboC63
            TxtC37 = MyF.TxtC37
            TxtC38 = MyF.TxtC38
            TxtC39 = MyF.TxtC39
            TxtC40 = MyF.TxtC40
            TxtC41 = MyF.TxtC41
            TxtC49 = MyF.TxtC49
            TxtC50 = MyF.TxtC50
            TxtC51 = MyF.TxtC51
            TxtC04 = MyF.TxtC04
            Dim TxtC15 As TextBox = MyF.TxtC15
            TxtA01 = MyF.TxtA01
            TxtC24 = MyF.TxtC24
            TxtC25 = MyF.TxtC25
            TxtC26 = MyF.TxtC26
            txtPS = MyF.txtPS
            txtPS1 = MyF.txtPS1

            TxtC13.Text = IIf(MyF.TxtC13.Text = "", "0", MyF.TxtC13.Text)
            Txttax1.Text = IIf(MyF.Txttax1.Text = "", "0", MyF.Txttax1.Text)
            Txttax2.Text = IIf(MyF.Txttax2.Text = "", "0", MyF.Txttax2.Text)
            txtC46.Text = IIf(MyF.txtC46.Text = "", "0", MyF.txtC46.Text)

            TxtC35.Text = IIf(MyF.TxtC35.Text = "", "0", MyF.TxtC35.Text)
            TxtC36.Text = IIf(MyF.TxtC36.Text = "", "0", MyF.TxtC36.Text)
            TxtC15.Text = IIf(MyF.TxtC15.Text = "", "0", MyF.TxtC15.Text)
            TxtC25.Text = IIf(MyF.TxtC25.Text = "", "0", MyF.TxtC25.Text)
            TxtC26.Text = IIf(MyF.TxtC26.Text = "", "0", MyF.TxtC26.Text)

            REFDATA = Fun_frmAuto.fw("訂單")

        ElseIf formx.Name = "frmCustOrderInput_API_V2" Then

            Dim MyF As frmCustOrderInput_API_V2 = formx
            TxtC13 = MyF.TxtC13
            Txttax1 = MyF.Txttax1
            Txttax2 = MyF.Txttax2
            txtC46 = MyF.txtC46
            TxtC35 = MyF.TxtC35
            TxtC36 = MyF.TxtC36
            TxtC01 = MyF.TxtC01
            TxtC03 = MyF.TxtC03
            cmbC05 = MyF.ComboC05
            cmbC52 = MyF.ComboC52
            cmbC12 = MyF.ComboA02
            ComboC63 = MyF.ComboC63
            TxtC37 = MyF.TxtC37
            TxtC38 = MyF.TxtC38
            TxtC39 = MyF.TxtC39
            TxtC40 = MyF.TxtC40
            TxtC41 = MyF.TxtC41
            TxtC49 = MyF.TxtC49
            TxtC50 = MyF.TxtC50
            TxtC51 = MyF.TxtC51
            TxtC04 = MyF.TxtC04
            Dim TxtC15 As TextBox = MyF.TxtC15
            TxtA01 = MyF.TxtA01
            TxtC24 = MyF.TxtC24
            TxtC25 = MyF.TxtC25
            TxtC26 = MyF.TxtC26
            txtPS = MyF.txtPS
            txtPS1 = MyF.txtPS1

            TxtC13.Text = IIf(MyF.TxtC13.Text = "", "0", MyF.TxtC13.Text)
            Txttax1.Text = IIf(MyF.Txttax1.Text = "", "0", MyF.Txttax1.Text)
            Txttax2.Text = IIf(MyF.Txttax2.Text = "", "0", MyF.Txttax2.Text)
            txtC46.Text = IIf(MyF.txtC46.Text = "", "0", MyF.txtC46.Text)

            TxtC35.Text = IIf(MyF.TxtC35.Text = "", "0", MyF.TxtC35.Text)
            TxtC36.Text = IIf(MyF.TxtC36.Text = "", "0", MyF.TxtC36.Text)
            TxtC15.Text = IIf(MyF.TxtC15.Text = "", "0", MyF.TxtC15.Text)
            TxtC25.Text = IIf(MyF.TxtC25.Text = "", "0", MyF.TxtC25.Text)
            TxtC26.Text = IIf(MyF.TxtC26.Text = "", "0", MyF.TxtC26.Text)

            REFDATA = Fun_frmAuto.fw("訂單")
        ElseIf formx.Name = "frmCustOrderInput_API_momo1" Then

            Dim MyF As frmCustOrderInput_API_momo1 = formx
            TxtC13 = MyF.TxtC13
            Txttax1 = MyF.Txttax1
            Txttax2 = MyF.Txttax2
            txtC46 = MyF.txtC46
            TxtC35 = MyF.TxtC35
            TxtC36 = MyF.TxtC36
            TxtC01 = MyF.TxtC01
            TxtC03 = MyF.TxtC03
            cmbC05 = MyF.ComboC05
            cmbC52 = MyF.ComboC52
            cmbC12 = MyF.ComboA02
            ComboC63 = MyF.ComboC63
            TxtC37 = MyF.TxtC37
            TxtC38 = MyF.TxtC38
            TxtC39 = MyF.TxtC39
            TxtC40 = MyF.TxtC40
            TxtC41 = MyF.TxtC41
            TxtC49 = MyF.TxtC49
            TxtC50 = MyF.TxtC50
            TxtC51 = MyF.TxtC51
            TxtC04 = MyF.TxtC04
            Dim TxtC15 As TextBox = MyF.TxtC15
            TxtA01 = MyF.TxtA01
            TxtC24 = MyF.TxtC24
            TxtC25 = MyF.TxtC25
            TxtC26 = MyF.TxtC26
            txtPS = MyF.txtPS
            txtPS1 = MyF.txtPS1

            TxtC13.Text = IIf(MyF.TxtC13.Text = "", "0", MyF.TxtC13.Text)
            Txttax1.Text = IIf(MyF.Txttax1.Text = "", "0", MyF.Txttax1.Text)
            Txttax2.Text = IIf(MyF.Txttax2.Text = "", "0", MyF.Txttax2.Text)
            txtC46.Text = IIf(MyF.txtC46.Text = "", "0", MyF.txtC46.Text)

            TxtC35.Text = IIf(MyF.TxtC35.Text = "", "0", MyF.TxtC35.Text)
            TxtC36.Text = IIf(MyF.TxtC36.Text = "", "0", MyF.TxtC36.Text)
            TxtC15.Text = IIf(MyF.TxtC15.Text = "", "0", MyF.TxtC15.Text)
            TxtC25.Text = IIf(MyF.TxtC25.Text = "", "0", MyF.TxtC25.Text)
            TxtC26.Text = IIf(MyF.TxtC26.Text = "", "0", MyF.TxtC26.Text)

            REFDATA = Fun_frmAuto.fw("訂單")
        ElseIf formx.Name = "frmCustOrderInput_API_momo" Then 'momo API

            Dim MyF As frmCustOrderInput_API_momo = formx
            TxtC13 = MyF.TxtC13
            Txttax1 = MyF.Txttax1
            Txttax2 = MyF.Txttax2
            txtC46 = MyF.txtC46
            TxtC35 = MyF.TxtC35
            TxtC36 = MyF.TxtC36
            TxtC01 = MyF.TxtC01
            TxtC03 = MyF.TxtC03
            cmbC05 = MyF.ComboC05
            cmbC52 = MyF.ComboC52
            cmbC12 = MyF.ComboA02
            ComboC63 = MyF.ComboC63
            TxtC37 = MyF.TxtC37
            TxtC38 = MyF.TxtC38
            TxtC39 = MyF.TxtC39
            TxtC40 = MyF.TxtC40
            TxtC41 = MyF.TxtC41
            TxtC49 = MyF.TxtC49
            TxtC50 = MyF.TxtC50
            TxtC51 = MyF.TxtC51
            TxtC04 = MyF.TxtC04
            Dim TxtC15 As TextBox = MyF.TxtC15
            TxtA01 = MyF.TxtA01
            TxtC24 = MyF.TxtC24
            TxtC25 = MyF.TxtC25
            TxtC26 = MyF.TxtC26
            txtPS = MyF.txtPS
            txtPS1 = MyF.txtPS1

            TxtC13.Text = IIf(MyF.TxtC13.Text = "", "0", MyF.TxtC13.Text)
            Txttax1.Text = IIf(MyF.Txttax1.Text = "", "0", MyF.Txttax1.Text)
            Txttax2.Text = IIf(MyF.Txttax2.Text = "", "0", MyF.Txttax2.Text)
            txtC46.Text = IIf(MyF.txtC46.Text = "", "0", MyF.txtC46.Text)

            TxtC35.Text = IIf(MyF.TxtC35.Text = "", "0", MyF.TxtC35.Text)
            TxtC36.Text = IIf(MyF.TxtC36.Text = "", "0", MyF.TxtC36.Text)
            TxtC15.Text = IIf(MyF.TxtC15.Text = "", "0", MyF.TxtC15.Text)
            TxtC25.Text = IIf(MyF.TxtC25.Text = "", "0", MyF.TxtC25.Text)
            TxtC26.Text = IIf(MyF.TxtC26.Text = "", "0", MyF.TxtC26.Text)

            REFDATA = Fun_frmAuto.fw("訂單")
        Else
            ' Any other form name only shows this message; no controls are bound for it.
            MsgBox_fw("工程師!!無設定", MsgBoxStyle.OkOnly, "")
        End If

        Dim i As Integer
        Dim j As Integer = 1
        Dim j1 As Integer = 1
        Dim mydt As New DataTable
        Dim mychk As Boolean = False
        ' mysb collects statements that Exec_SqlMSAC then runs as one batch; it is cleared before
        ' each new batch so no statement is sent twice.
        Dim mysb As New StringBuilder '用這個比較快

        ' stock and paid hold the two sums only on the non-MSSQL path; nopay and send keep their 0
        ' and are written as C14 and C30.
        Dim stock As Double = 0
        Dim paid As Double = 0
        Dim send As Double = 0
        Dim nopay As Double = 0
        ' Accumulates the C01 values of mydt3 rows that have no C17, each followed by a comma, for
        ' fun_chackItemNotGRItem.
        Dim strItemNotGR As String = ""
        Dim strmsg As String
        Dim Langstr As String = ""

        Try
            ' Only for non-MSSQL databases, Ft_Tb's statement for each temporary name is run
            ' through Exec_Sql on AdoConn1, ahead of the select-into below that creates tables
            ' under those names.
            If PubDBType <> "MSSQL" Then
                Exec_Sql(AdoConn1, Ft_Tb("TBB010LTemp"), 0, False, "")
                Exec_Sql(AdoConn1, Ft_Tb("TBB011LTemp"), 0, False, "")
                Exec_Sql(AdoConn1, Ft_Tb("TBB011LGRTemp"), 0, False, "")
            End If

            mysb.Clear()
            Langstr = LangTBHand("TBB010L")
            ' "select ... into ... where 1=0" creates the temporary table with the columns from
            ' LangTBHand("TBB010L") and no rows; the same list is used for every insert into it,
            ' so temporary and live column order agree.
            SqlStr = " select " + Langstr + " into " + Ft_TableTemp("TBB010LTemp") + " from TBB010L where 1=0 "
            mysb.AppendLine(SqlStr)
            Langstr = LangTBHand("TBB011L")
            SqlStr = " select " + Langstr + " into " + Ft_TableTemp("TBB011LTemp") + " from TBB011L where 1=0 "
            mysb.AppendLine(SqlStr)
            Langstr = LangTBHand("TBB011LGR")
            SqlStr = " select " + Langstr + " into " + Ft_TableTemp("TBB011LGRTemp") + " from TBB011LGR where 1=0 "
            mysb.AppendLine(SqlStr)
            ' All three temporary tables are created in one batch before any insert statement is
            ' built.
            Exec_SqlMSAC(DB, mysb) '執行SQLstr 多筆交易式
            mysb.Clear()

            j = 1
            ' Rows with blank C01 are skipped and j counts only written rows, so sequence numbers
            ' stay contiguous: mydt2 rows with C01 "A", "", "B" are stored as 1 and 2, and j ends
            ' at 3.
            For i = 0 To mydt2.Rows.Count - 1
                If Trim(mydt2.Rows(i)("C01") & "") <> "" Then
                    ' Values are appended in the order of LangTBHand("TBB010L"); a column added to
                    ' that list needs a value added here at the same position, or the insert fails
                    ' on count or fills the wrong columns. The blank SqlInsert("") entries hold
                    ' positions for columns not taken from the row.
                    SqlStr = " insert into " + Ft_TableTemp("TBB010LTemp") + " (" + LangTBHand("TBB010L") + ") values ("
                    SqlStr = SqlStr & SqlInsert(TxtA01.Text, False) & ","
                    SqlStr = SqlStr & SqlInsert(cmbC12.SelectedValue, False) & ","
                    SqlStr = SqlStr & SqlInsert(j, True) & ","
                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C01") & "", False) & ","
                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C02") & "", True) & ","
                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C03") & "", True) & ","
                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C04") & "", False) & ","
                    SqlStr = SqlStr & SqlInsert("", False) & ","
                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C07") & "", True) & ","
                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C09") & "", False) & ","
                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C10") & "", False) & ","
                    SqlStr = SqlStr & SqlInsert("", False) & ","
                    SqlStr = SqlStr & SqlInsert("", False) & ","
                    SqlStr = SqlStr & SqlInsert("", False) & ","

                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("G1Flag") & "", False) & "," '2024/7/5

                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C15") & "", False) & ","
                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C17") & "", False) & ","
                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C18") & "", False) & ","
                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C19") & "", False) & ","
                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C20") & "", False) & ","
                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C21") & "", True) & ","
                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C22") & "", True) & ","
                    SqlStr = SqlStr & SqlInsert(mydt2.Rows(i)("C23") & "", True) & ","
                    SqlStr = SqlStr & SqlInsert("", False) & ")"
                    mysb.AppendLine(SqlStr)

                    If Trim(mydt2.Rows(i)("C15") & "") <> "" Then
                    End If
                    j = j + 1
                    ' mychk records that at least one detail line was written; it drives the
                    ' empty-order check after the batch runs.
                    mychk = True
                End If
            Next

            j1 = 1 '明細序號
            ' mydt4 is emptied first so it holds only rows routed in this call.
            mydt4.Clear()
            For i = 0 To mydt3.Rows.Count - 1
                If Trim(mydt3.Rows(i)("C01") & "") <> "" Then
                    ' C17 decides the route: rows without it are inserted into TBB011LTemp and
                    ' listed for the check below, and rows with it are moved into mydt4 for the
                    ' later call.
                    If Trim(mydt3.Rows(i)("C17") & "") = "" Then
                        strItemNotGR = strItemNotGR & SqlInsert(mydt3.Rows(i)("C01"), False) & ","

                        ' As with TBB010L, the value order must follow LangTBHand("TBB011L")
                        ' exactly, including the blank value placed before G2Flag.
                        SqlStr = " insert into " + Ft_TableTemp("TBB011LTemp") + " (" + LangTBHand("TBB011L") + ") values ("
                        SqlStr = SqlStr & SqlInsert(TxtA01.Text, False) & ","
                        SqlStr = SqlStr & SqlInsert(cmbC12.SelectedValue, False) & ","
                        ' j1 numbers only the rows written on this path, so rows routed to mydt4
                        ' leave no gap: mydt3 rows with C17 "", "X", "" get 1 and 2, and j1 ends
                        ' at 3.
                        SqlStr = SqlStr & SqlInsert(j1, True) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C01") & "", False) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C02") & "", True) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C03") & "", True) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C04") & "", True) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C05") & "", False) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C06") & "", True) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C07") & "", False) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C08") & "", False) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C10") & "", False) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C11") & "", False) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C12") & "", False) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C13") & "", False) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C14") & "", True) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C15") & "", True) & ","
                        SqlStr = SqlStr & SqlInsert(mydt3.Rows(i)("C16") & "", True) & ","

                        SqlStr += $"{SqlInsert("", False)},"

                        SqlStr += $"{SqlInsert(mydt3.Rows(i)("G2Flag") & "", False)},"

                        '主管加入強制結帳 2024/7/24
                        SqlStr += $"{SqlInsert(mydt3.Rows(i)("C19") & "", False)},"

                        SqlStr += $"{SqlInsert(mydt3.Rows(i)("C20") & "", False)},"

                        SqlStr += $"{SqlInsert(mydt3.Rows(i)("C21") & "", False)},"
                        SqlStr += $"{SqlInsert(mydt3.Rows(i)("C22") & "", False)},"
                        SqlStr += $"{SqlInsert(mydt3.Rows(i)("C23") & "", False)},"

                        SqlStr += $"{SqlInsert(mydt3.Rows(i)("C24") & "", True)},"
                        SqlStr += $"{SqlInsert(mydt3.Rows(i)("C25") & "", True)})"

                        mysb.AppendLine(SqlStr)

                        If Trim(mydt3.Rows(i)("C10") & "") <> "" Then
                        End If
                        j1 = j1 + 1
                        mychk = True
                    Else
                        Dim NewRow As DataRow
                        NewRow = mydt4.NewRow
                        NewRow("C01") = mydt3.Rows(i)("C01") & ""
                        NewRow("C02") = mydt3.Rows(i)("C02") & ""
                        NewRow("C03") = mydt3.Rows(i)("C03") & ""
                        NewRow("C04") = mydt3.Rows(i)("C04") & ""
                        NewRow("C05") = mydt3.Rows(i)("C05") & ""
                        NewRow("C06") = mydt3.Rows(i)("C06") & ""
                        NewRow("C13") = mydt3.Rows(i)("C13") & ""
                        ' G2Flag is carried in mydt4's C18 column, whereas the TBB011L insert has
                        ' its own position for it.
                        NewRow("C18") = mydt3.Rows(i)("G2Flag") & ""
                        ' IndexOf returns -1 when mydt4 lacks C22, so C22 is copied only when that
                        ' column is found beyond the first position.
                        If mydt4.Columns.IndexOf("C22") > 0 Then
                            NewRow("C22") = mydt3.Rows(i)("C22") & ""
                        End If
                        ' InsertAt with index 0 puts each new row at the top, so mydt4 ends up in
                        ' reverse order of mydt3: rows X then Y become Y, X.
                        mydt4.Rows.InsertAt(NewRow, 0)
                    End If
                End If
            Next
            If strItemNotGR.Trim <> "" Then
                ' Drops the trailing comma left by the loop, e.g. "a,b," becomes "a,b".
                strItemNotGR = strItemNotGR.Substring(0, strItemNotGR.Length - 1)
                ' A non-empty reply from fun_chackItemNotGRItem aborts the save before the live
                ' tables are deleted or refilled.
                strmsg = fun_chackItemNotGRItem(DB, strItemNotGR)
                If strmsg.Trim <> "" Then
                    ' Setting Err.Description before Err.Raise(1) makes Raise keep that text,
                    ' which the Catch then copies into cMsg.
                    Err.Description = strmsg
                    Err.Raise(1)
                End If
            End If

            ' Receives j and j1 as one past the last numbers used, plus mydt4 and the mysb that
            ' still holds every insert from both loops, so whatever it appends is sent in the same
            ' batch on the next line.
            Call OrderIn_DtillUpdate_mydt4_ALL_TEST(TxtA01.Text, cmbC12.SelectedValue, "LGR", "L", "L", mychk, j, j1, mydt4, mysb)
            Exec_SqlMSAC(DB, mysb) '執行SQLstr 多筆交易式
            ' With no detail lines written, the order is refused unless TxtC25 or TxtC26 is
            ' nonzero; the "0" defaults set in the form branch let this string-to-number
            ' comparison work on boxes left blank.
            If mychk = False Then
                If TxtC25.Text = 0 And TxtC26.Text = 0 Then
                    Err.Description = "錯誤!!無任何明細資料，無法存檔!!"
                    Err.Raise(1)
                End If
            End If

            Dim strmsg_whstock As String = ""
            ' The stock check runs against the temporary TBB011L data before the order's live rows
            ' are deleted; its message becomes cMsg on failure.
            If Not Fun_App10.fun_whstock(DB, "TBB011L", Ft_Tb("TBB011LTemp"), True, 1, TxtA01.Text, cmbC12.SelectedValue, strmsg_whstock) Then
                Err.Description = strmsg_whstock
                Err.Raise(1)
            End If
            If formx.Name = "frmCustOrder" Then
            End If

            ' Single quotes are doubled because the key is spliced into literal SQL text.
            Dim strA01 As String = TxtA01.Text.Replace("'", "''")
            Dim strA02 As String = CStr(cmbC12.SelectedValue & "").Replace("'", "''")
            mysb.Clear()
            ' Delete and re-insert go in one batch: the order's existing rows in all three tables
            ' are removed and replaced by the temporary tables' contents, so lines removed on
            ' screen disappear from the database too.
            SqlStr = " Delete From TBB010L Where A01='" + strA01 + "' and A02='" + strA02 + "'"
            mysb.AppendLine(SqlStr)
            SqlStr = " Delete From TBB011L Where A01='" + strA01 + "' and A02='" + strA02 + "'"
            mysb.AppendLine(SqlStr)
            SqlStr = " Delete From TBB011LGR Where A01='" + strA01 + "' and A02='" + strA02 + "'"
            mysb.AppendLine(SqlStr)
            Langstr = " (" + LangTBHand("TBB010L") + ")"
            SqlStr = " Insert Into TBB010L " + Langstr + " select " + LangTBHand("TBB010L") + " from " + Ft_TableTemp("TBB010LTemp")
            mysb.AppendLine(SqlStr)
            Langstr = " (" + LangTBHand("TBB011L") + ")"
            SqlStr = " Insert Into TBB011L " + Langstr + " select " + LangTBHand("TBB011L") + " from " + Ft_TableTemp("TBB011LTemp")
            mysb.AppendLine(SqlStr)
            Langstr = " (" + LangTBHand("TBB011LGR") + ")"
            ' select * works here because the temporary table was created from the same
            ' LangTBHand("TBB011LGR") column list.
            SqlStr = " Insert Into TBB011LGR " + Langstr + " select * from " + Ft_TableTemp("TBB011LGRTemp")
            mysb.AppendLine(SqlStr)
            Exec_SqlMSAC(DB, mysb) '執行SQLstr 多筆交易式

            ' Both branches give TBB009L the same totals: C10 is the sum of the TBB011L lines'
            ' C04, C11 the sum of the TBB010L lines' C03, C14 and C30 are 0, and C15 = C35 + C36 +
            ' C10 + C11. Example: C04 sums 300, C03 sums 200, C35 is 10, C36 is 5, giving C15 =
            ' 515.
            If PubDBType = "MSSQL" Then
                SqlStr = " Update TBB009L set "
                SqlStr = SqlStr + " C10=(select isnull(Sum(C04),0) from " + Ft_TableTemp("TBB011LTemp") + "),"
                SqlStr = SqlStr + " C11=(select isnull(Sum(C03),0) from " + Ft_TableTemp("TBB010LTemp") + "),"
                SqlStr = SqlStr + " C14=0,"
                SqlStr = SqlStr + " C30=0,"
                SqlStr = SqlStr + " C15=C35+C36+(select isnull(Sum(C04),0) from " + Ft_TableTemp("TBB011LTemp") + ") + (select isnull(Sum(C03),0) from " + Ft_TableTemp("TBB010LTemp") + ")"
                SqlStr = SqlStr + " where A01='" + strA01 + "'"
                SqlStr = SqlStr + " and A02='" + strA02 + "'"
                DB.objCmd.CommandText = SqlStr
                DB.objCmd.ExecuteNonQuery()
            Else
                ' Ft_IIF_ISnull_Sum builds the sum expression for the non-MSSQL dialect; the
                ' fetched stock and paid are then written into TBB009L as literal numbers.
                SqlStr = "select " + Ft_IIF_ISnull_Sum("C04") + " from " + Ft_TableTemp("TBB011LTemp")
                stock = Fun_GetData(DB, SqlStr)
                SqlStr = "select " + Ft_IIF_ISnull_Sum("C03") + " from " + Ft_TableTemp("TBB010LTemp")
                paid = Fun_GetData(DB, SqlStr)
                SqlStr = " Update TBB009L set "
                SqlStr = SqlStr + " C10=" & stock & ","
                SqlStr = SqlStr + " C11=" & paid & ","
                SqlStr = SqlStr + " C14=" & nopay & ","
                ' + binds tighter than &, so stock + paid is added as numbers before being joined
                ' to the text; the second update below replaces this C15 anyway.
                SqlStr = SqlStr + " C15=" & stock + paid & ","
                SqlStr = SqlStr + " C30=" & send
                SqlStr = SqlStr + " where A01='" + strA01 + "' and A02='" + strA02 + "'"
                DB.objCmd.CommandText = SqlStr
                DB.objCmd.ExecuteNonQuery()

                '''應付帳款=stock+paid
                SqlStr = " Update TBB009L set C15=(C11+C10+C35+C36)"
                SqlStr = SqlStr + " where A01='" + strA01 + "' and A02='" + strA02 + "'"
                ' This second update re-derives C15 from the stored columns so that it also
                ' includes C35 and C36, matching the MSSQL formula.
                DB.objCmd.CommandText = SqlStr
                DB.objCmd.ExecuteNonQuery()
            End If

            mysb.Clear()
            ' The temporary tables are dropped only after all writes above; an exception earlier
            ' skips this drop.
            SqlStr = " Drop Table " + Ft_TableTemp("TBB010LTemp")
            mysb.AppendLine(SqlStr)
            SqlStr = " Drop Table " + Ft_TableTemp("TBB011LTemp")
            mysb.AppendLine(SqlStr)
            SqlStr = " Drop Table " + Ft_TableTemp("TBB011LGRTemp")
            mysb.AppendLine(SqlStr)
            Exec_SqlMSAC(DB, mysb) '執行SQLstr 多筆交易式

            ' Runs after the detail lines and totals are stored, with the REFDATA set by the form
            ' branch and the form's tax and related boxes.
            tax1_訂單訂金(DB, TxtA01.Text, TxtC01.Text, Txttax2.Text, txtC46.Text, TxtC49.Text, cmbC12.SelectedValue, ComboC63.SelectedValue, REFDATA)

            ' UPCUSPS runs only when either note box has text and TxtC04 is filled; if both notes
            ' are blank, it is skipped.
            If (txtPS.Text.Trim <> "" Or txtPS1.Text.Trim <> "") And TxtC04.Text.Trim <> "" Then
                Call UPCUSPS(txtPS.Text, txtPS1.Text, TxtC04.Text)
            End If
        Catch ex As Exception
            ' Err.Description holds either the text set before an Err.Raise or the message of any
            ' other exception caught here.
            cMsg = Err.Description
            Return False
        End Try

        Return True
    End Function


End Module
