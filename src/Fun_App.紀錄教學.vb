Imports SeltaLor.Fun_frmAuto
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Partial Module Fun_App
    ''' <summary>
    ''' While False, GRIDCK_SHIFT returns at once and no range fill happens.
    ''' </summary>
    Public key_shift As Boolean
    ''' <summary>
    ''' GRIDCK_SHIFT treats -1 as having no stored start row. Any other value is the row index of
    ''' the first click of a pending range.
    ''' </summary>
    Public shft_g1 As Integer
    ''' <summary>
    ''' get_teach filters this table by form name, so it must be loaded, for example by
    ''' open_teach_load, before help is requested.
    ''' </summary>
    Public pub_teach As DataTable
#Region "高速By來源 填入"

    Public Sub GRIDCK_SHIFT(ByRef grid1 As DataGridView, ByRef e As DataGridViewCellEventArgs, ByVal col As Integer, ByVal set_value As String, ByVal forcolor As Color)
        Dim j1 As Integer
        If key_shift = False Then Exit Sub
        ' The first click only records its row. The second click decides whether a fill happens.
        If shft_g1 = -1 Then
            shft_g1 = e.RowIndex
            Exit Sub
        End If
        ' A second click on or below the start fills every row from start to click inclusive. For
        ' example, start 2 then click 5 fills rows 2 to 5.
        If e.RowIndex >= shft_g1 Then
            For j1 = shft_g1 To e.RowIndex
                ' Rows already holding set_value keep their current color; only rows that change
                ' are recolored.
                If Trim(grid1.Rows(j1).Cells(col).Value) <> set_value Then
                    grid1.Rows(j1).Cells(col).Value = set_value
                    grid1.Rows(j1).DefaultCellStyle.ForeColor = forcolor
                    grid1.Rows(j1).DefaultCellStyle.SelectionForeColor = forcolor
                End If
            Next
        Else
            ' A click above the start does not fill. It moves the start to the clicked row, so
            ' start 5 then click 2 makes row 2 the new start.
            shft_g1 = e.RowIndex
            Exit Sub
        End If
        ' The reset after a fill makes the next click begin a new range.
        shft_g1 = -1


    End Sub

#End Region

#Region "存取紀錄"
    Function funLog(ByVal strClass As String,
                    ByVal strNo As String,
                    ByVal intNumBef As Double,
                    ByVal intNumAf As Double,
                    ByVal strAction As String, _
                    ByVal whid As String, Optional ByVal o_d As String = "", Optional ByVal byFlag As String = "") As Boolean
        Dim strLogAdd As String = ""
        Dim strtime0 As String = ""
        Try
            ' Logging is off unless PuC41 is "Y". In that case False means skipped, which is the
            ' same value a failed insert returns.
            If PuC41 <> "Y" Then
                Return False
            End If
            Dim strY As String = ""
            strtime0 = ctime4(0)
            strLogAdd = " Insert into TBC001 (A01,C01,C02,C03,C04,C05,C06,C07,C08) Values("
            ' Values are written in column order: A01 gets Ft_getdate(), C01 the class, C02 the
            ' number, C03 the after value, C04 the user, C05 the action text, C06 the before
            ' value, C07 whid and C08 ctime4(0).
            strLogAdd &= Ft_getdate() & ","
            strLogAdd &= SqlInsert(strClass, False) & ","
            strLogAdd &= SqlInsert(strNo, False) & ","
            strLogAdd &= SqlInsert(intNumAf, True) & ","
            strLogAdd &= SqlInsert(strUserName, False) & ","
            strY = ""
            If o_d = "" Then

                If strAction.Trim <> "" Then
                    ' Single quotes are removed and the text is cut to 200 characters before
                    ' byFlag is appended. The stored C05 can therefore exceed 200 characters.
                    strY = Left(strAction.Replace("'", ""), 200)
                End If
                strY = strY & byFlag
                strLogAdd &= String.Format("{0},", SqlInsert(strY, False))
            Else
                If strAction.Trim <> "" Then
                    ' The original value from o_d is appended before the 200-character cut, so a
                    ' long action can lose it. A blank action logs no original value at all.
                    strY = Left(strAction.Replace("'", "") & fw(" (原始:") & FormatRound(o_d, False) & ")", 200)
                End If
                strY = strY & byFlag
                strLogAdd &= SqlInsert(strY, False) & ","
            End If
            strLogAdd &= SqlInsert(intNumBef, True) & ","
            strLogAdd &= SqlInsert(whid.Trim, False) & ","
            strLogAdd &= SqlInsert(strtime0, False) & ")"
            AdoConn1.objCmd.CommandText = strLogAdd
            ' The insert always runs on AdoConn1, not on a connection passed in. Any failure is
            ' swallowed and reported only as False.
            AdoConn1.objCmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region "教學URL"

    Sub open_teach_load(ByRef DB As ClassMSDB, ByRef pub_teach As DataTable)
        ' The table is cleared first so a reload replaces rather than appends. Only rows with
        ' OK='Y' are loaded.
        pub_teach.Clear()
        Dim strSql As String = ""
        strSql = " select a.ID,a.TW,a.CN from cardhome.dbo.EZTEACH a "
        strSql = strSql & " where a.OK='Y'"
        Call Fun_GetData(DB, strSql, pub_teach, False)
    End Sub

    Sub open_rpload_購買ez(ByRef DB As ClassMSDB, ByVal P申裝帳號 As String)
    End Sub

    Sub get_teach(ByVal bycFormName As String)
        Dim strCN As String = ""
        Dim dt_teach As DataTable = New DataTable
        Try
            ' Single quotes in the form name are doubled, so the name stays one literal in the
            ' RowFilter expression.
            pub_teach.DefaultView.RowFilter = "ID='" & Replace(bycFormName, "'", "''") & "'"
            ' The view is copied out before the filter is cleared. Clearing it first would make
            ' DefaultView show every row again.
            dt_teach = pub_teach.DefaultView.ToTable.Copy

            '清除篩選條件
            pub_teach.DefaultView.RowFilter = ""
            If dt_teach.Rows.Count > 0 Then
                ' PuC153 "B" selects the TW column and any other value selects CN. Only the first
                ' matching row is used.
                If PuC153 = "B" Then
                    strCN = dt_teach.Rows(0)("TW") & ""
                Else
                    strCN = dt_teach.Rows(0)("CN") & ""
                End If
            End If

            ' Nothing opens when no row matches or the chosen column is empty.
            If strCN <> "" Then
                GetWeb(strCN, False)
            End If
        Catch ex As Exception
            MsgBox_fw(Err.Description, MsgBoxStyle.OkOnly, "")
        End Try
    End Sub
#End Region

End Module
Module Fun_App1
#Region "Get最大 WH"
    Sub get_WH(ByRef w1 As Integer, ByRef h1 As Integer)
        ' WorkingArea is the primary screen minus its taskbars and docked bars, not the full
        ' screen size.
        w1 = Screen.PrimaryScreen.WorkingArea.Width
        h1 = Screen.PrimaryScreen.WorkingArea.Height
    End Sub


#End Region
End Module
Module Fun_App10
    Function fun_whstock(ByRef DB As ClassDB, ByVal strType As String, ByVal strTable As String, ByVal leInto As Boolean, ByVal intpn As Integer, ByVal str單號 As String, ByVal str店號 As String, ByRef ErrMessage As String) As Boolean
        Dim ObjLogic As EZTSlogic.Bislogic
        ' The intpn range is checked here as well, so an out-of-range value fails before a
        ' Bislogic is created. PubLoginID is passed on as the login ID.
        If intpn >= -1 And intpn <= 1 Then
        Else
            ErrMessage = fw("資料發生異常!!請重新在執行一次。")
            Return False
        End If


        ObjLogic = New EZTSlogic.Bislogic
        If ObjLogic.fun_stockEdit(DB, strType, strTable, leInto, intpn, str單號, str店號, PubLoginID, ErrMessage) = False Then
            Return False
        End If

        Return True
    End Function

#Region "取得時間"
    Function dayHms()
        ' The format uses a 24-hour clock with zero-padded fields.
        dayHms = FormatDay(Now, "yyyy/MM/dd HH:mm:ss")
    End Function
#End Region

#Region "神novel line\r\n轉為 產生新行\r\n"
    Function fun_FlagNewline_APIUp(ByVal strFlag As String, ByRef intLine As Integer) As String
        Dim strT1 As String = Trim(strFlag)
        Dim strar() As String
        Dim intcLen As Integer
        Dim starChar As String
        Dim intWordCount As Integer
        Dim i As Integer
        strar = Split(strFlag, vbNewLine)

        '換行單位
        intcLen = 100
        intLine = 1
        ' Existing line breaks become spaces before re-wrapping, so the output contains only the
        ' breaks added below.
        strFlag = strFlag.ToString.Replace(vbNewLine, " ")

        fun_FlagNewline_APIUp = ""
        intWordCount = 0
        Try
            For i = 0 To strFlag.Length - 1
                starChar = strFlag.Substring(i, 1)
                '中文字
                If CLEN(starChar) > 1 Then
                    intWordCount = intWordCount + 2
                Else
                    intWordCount = intWordCount + 1
                End If

                ' When the running count reaches 100, a break follows this character and the count
                ' restarts. Fifty double-width or one hundred single-width characters fill a line,
                ' and a double-width character at 99 reaches 101 and also breaks.
                If intWordCount >= intcLen Then
                    intWordCount = 0
                    fun_FlagNewline_APIUp = fun_FlagNewline_APIUp & starChar & vbNewLine
                    ' intLine ends as 1 plus the number of breaks added. A break after the very
                    ' last character is counted too.
                    intLine = intLine + 1
                Else
                    fun_FlagNewline_APIUp = fun_FlagNewline_APIUp & starChar
                End If
            Next
        Catch ex As Exception
        End Try
    End Function

#End Region

#Region "Encode"
    Function EnCode(ByVal EnString) As String
        Dim i As Short
        '宣告密钥  
        Dim Key As String = "KEY_HERE"
        '创建一个新的 DES 加密提供程序 
        Dim MyDes As New System.Security.Cryptography.DESCryptoServiceProvider
        '设置密钥和初始向量  
        MyDes.Key = System.Text.Encoding.ASCII.GetBytes(Key.Substring(0, 8))
        ' Key and IV are both the first 8 ASCII bytes of the key string; DES takes exactly 8 key
        ' bytes.
        MyDes.IV = System.Text.Encoding.ASCII.GetBytes(Key.Substring(0, 8))
        '字符串转换成字节数组  
        Dim Buffer() As Byte = System.Text.Encoding.UTF8.GetBytes(EnString)
        '创建一个新的内存流来存储加密的数据  
        Dim MemStream As New IO.MemoryStream
        '加密流，参数：内存流，des加密，写入模式  
        Dim CryStream As New System.Security.Cryptography.CryptoStream(MemStream, MyDes.CreateEncryptor, CryptoStreamMode.Write)
        '写入加密流  
        CryStream.Write(Buffer, 0, Buffer.Length)
        '把缓冲区中所有数据写入加密流  
        CryStream.FlushFinalBlock()
        '如果要转换为16进制可以这样  
        Dim sb As New StringBuilder
        Dim Bytes() As Byte = MemStream.ToArray()
        For i = 0 To Bytes.Length - 1
            ' Each encrypted byte becomes two uppercase hex digits. With the provider's default
            ' padding, a 5-byte UTF-8 input becomes one 8-byte block, which gives 16 characters.
            sb.AppendFormat("{0:X2}", Bytes(i))
        Next
        '关闭流  
        MemStream.Close()
        '返回加密后的16进制字符串  
        EnCode = sb.ToString()
    End Function
#End Region

#Region "--大分類"
    '大分類
    Public Sub gWHAll_Prnfrom(ByRef brobjfrom As Windows.Forms.Form, ByRef ComboType分類 As ComboBox, ByRef TxtType As TextBox, Optional ByVal Combo值 As String = "", Optional ByVal leSQL As Boolean = True)

        Dim objfrm批次設定 As New frmSelectWHType
        Dim arrstr() As String = Nothing
        Dim leStr As Boolean = False
        Dim strName As String = ""
        Dim strTag As String = ""

        Try
            ' The text box is reset first, so a cancelled dialog leaves no earlier selection
            ' behind.
            TxtType.Text = ""
            TxtType.Tag = ""
            TxtType.BackColor = UnLockColor
            ComboType分類.SelectedValue = Combo值
            objfrm批次設定.Owner = brobjfrom
            ' Each returned entry is split on "|@|" into a code and a name. An array whose first
            ' entry is blank counts as no selection.
            If objfrm批次設定.gHelp(arrstr) = True Then
                If arrstr.Length > 0 AndAlso Trim(arrstr(0)) <> "" Then
                    Dim k As Integer
                    For k = 0 To arrstr.Length - 1
                        Dim bystage() As String = Split(arrstr(k), "|@|")
                        If leSQL = True Then
                            ' With leSQL, each code is passed through SqlInsert before joining.
                            ' Without it, the raw codes are joined with commas.
                            strTag = strTag & String.Format("{0},", SqlInsert(bystage(0), False))
                        Else
                            strTag = strTag & String.Format("{0},", bystage(0))
                        End If
                        strName = strName & String.Format("{0},", bystage(1))
                        leStr = True
                    Next
                End If
            End If

            objfrm批次設定.Close()
            If strTag.Length > 0 Then
                ' The trailing comma is removed from both lists. Codes A and B give a Tag of
                ' "A,B", with each code wrapped by SqlInsert when leSQL is set.
                strTag = strTag.Substring(0, strTag.Length - 1)
                strName = strName.Substring(0, strName.Length - 1)

            End If

            TxtType.Text = strName
            TxtType.Tag = strTag
            ' On a selection, the text box is laid over the combo box at its position and made 20
            ' pixels narrower. Otherwise it is hidden and emptied.
            If leStr = True Then
                TxtType.Visible = True
                TxtType.Left = ComboType分類.Left
                TxtType.Top = ComboType分類.Top
                TxtType.Width = ComboType分類.Width - 20
            Else
                TxtType.Visible = False
                TxtType.Text = ""
                TxtType.Tag = ""

            End If
        Catch ex As Exception
            ' Any failure hides and empties the text box, so the combo box value is what gets
            ' used.
            TxtType.Visible = False
            TxtType.Text = ""
            TxtType.Tag = ""
        Finally
            ' Disposing in Finally releases the dialog on both the success and the failure path.
            objfrm批次設定.Dispose()
        End Try

    End Sub
    Public Sub gItemTypeAll_PrnfromClear(ByRef ComboType As ComboBox, ByRef TxtType As TextBox)
        TxtType.Text = ""
        TxtType.Tag = ""
        TxtType.Visible = False

    End Sub

    Public Sub gItemTypeAll_PrnfromGetvalue(ByRef ComboType As ComboBox, ByRef TxtType As TextBox, ByRef strComboType As String, ByRef strComboTypeName As String, Optional ByVal leSQL As Boolean = True)

        ' A non-empty Tag left by gWHAll_Prnfrom takes priority over the combo box value.
        If TxtType.Tag.ToString.Trim <> "" Then
            strComboType = TxtType.Tag
            strComboTypeName = TxtType.Text
        Else

            ' When the combo box has no value, strComboType keeps whatever the caller passed in.
            ' The name is still taken from the combo text.
            If Trim(ComboType.SelectedValue & "") <> "" Then
                If leSQL = True Then

                    strComboType = String.Format("{0}", SqlInsert(ComboType.SelectedValue, False))
                Else
                    strComboType = String.Format("{0}", ComboType.SelectedValue)
                End If

            End If
            strComboTypeName = ComboType.Text
        End If
    End Sub
#End Region

#Region "--Item商品細類--"
    Public Sub gItemeAll_PrnfromGetvalue(ByRef TXT1 As TextBox, ByRef TXT2 As TextBox, ByRef striTag As String, ByRef striName As String)

        ' A Tag on TXT2 takes priority. Otherwise the code comes from TXT1, and striTag is left
        ' unchanged when TXT1 is blank.
        If Trim(TXT2.Tag) <> "" Then
            striTag = Trim(TXT2.Tag)
            striName = Trim(TXT2.Text)
        Else
            If TXT1.Text.Trim <> "" Then
                striTag = String.Format("{0}", SqlInsert(TXT1.Text.Trim, False))
            End If
            striName = TXT1.Text
        End If

    End Sub
#End Region

End Module
