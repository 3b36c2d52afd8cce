' Builds formatted Excel reports and pads report text. Dsp_cell merges, fills and styles a block
' of cells through a running Excel COM application, using GetExcelCol to turn column numbers into
' letters. PubOpenExcelApplication starts Excel and PubOpenExcel opens a workbook in it.
' pub_open_prnExcel chains both through the shared X1 field, falls back to Pub_call_process when
' either throws, and reports failure as a returned message instead of an exception. SetStr and
' TxtLen pad text to a display width, and fun_excel_font styles an NPOI HSSF font.
Imports NPOI.HSSF.UserModel

Module Fun_Excel
    ''' <summary>
    ''' Shared Excel instance that pub_open_prnExcel creates and makes visible, so later calls can
    ''' reach the opened workbook through it.
    ''' </summary>
    Public X1 As Microsoft.Office.Interop.Excel.Application
    '水平置中xlCenter 
    Public Const xlCenter = -4108
    Public Const xlMedium = -4138
    Public Const xlRight = -4152
    Public Const xlLeft = -4131

    '垂直置中
    Public Const xlVertical = -4166
    '== 邊框實線== 
    '實心(Border) Continuous: xlContinuous
    '細線實心 (Border) ThinSolidLine: xlThin
    '雙實線(Border) DoubleThinSolidLine: xlDouble
    '下線(Border) BottomSolid: xlEdgeBottom
    '上線(Border) TopOnly: xlEdgeTop 
    '粗實線(Border) ThickSolidLine: xlThick
    '左線(Border) LeftOnly: xlEdgeLeft
    '右線(Border) RightOnly: xlEdgeRight
    Public Const xlDouble = -4119
    Public Const xlEdgeBottom = 9
    Public Const xlEdgeTop = 8
    Public Const xlContinuous = 1
    Public Const xlThin = 2
    Public Const xlEdgeRight = 10
    Public Const xlEdgeLeft = 7
    Public Const xlThick = 4

    Public Const xlTop = -4160
    Public Const xlHairline = 1
    '---------------------------
    '報表表頭置中顯示方法

    'Parameter:
    ' Dsp_Str    ==>顯示之字串
    ' lUnderline ==>True:劃底線,    False: 不劃底線
    ' nX1, nY1, ==>(起)欄/列
    ' nX2, nY2  ==>(迄)欄/列
    'Return ==> True
    Public Function Dsp_cell(ByRef oObj As Microsoft.Office.Interop.Excel.Application, ByVal nX1 As Integer, ByVal nY1 As Integer, ByVal nX2 As Integer, ByVal nY2 As Integer, ByVal Dsp_Str As String, Optional ByVal show As String = "", Optional ByVal nColor As Long = 0, Optional ByVal cFont As String = "", Optional ByVal nSize As Integer = 0, Optional ByVal lUnderline As Boolean = False, Optional ByVal lBold As Boolean = False, Optional ByVal nHeight As Integer = 0, Optional ByVal lSpace As Boolean = False, Optional ByVal cBorder As String = "", Optional ByVal WrapText As Boolean = False) As Boolean

        Dim YC, nYY, nCol1 As String, nHorizon As Integer
        ' Alignment defaults to centred; show "R" or "L" in either case picks right or left, and
        ' any other value keeps centred.
        nHorizon = xlCenter
        If UCase(show) = "R" Then
            nHorizon = xlRight
        End If
        If UCase(show) = "L" Then
            nHorizon = xlLeft
        End If
        '=== 這是 xls .xlsx 模式

        nYY = GetExcelCol(nX1) & Fun_Days.Trim(nY1)
        YC = GetExcelCol(nX2) & Fun_Days.Trim(nY2)
        nCol1 = nYY + ":" + YC

        ' The range is merged before the value is written, so the text sits in the top-left cell
        ' and spans the whole block.
        oObj.Range(nCol1).MergeCells = True
        oObj.Range(nCol1).HorizontalAlignment = nHorizon
        oObj.Range(nCol1).VerticalAlignment = xlCenter

        ' Leading and trailing spaces are trimmed unless lSpace asks to keep them.
        If Not lSpace Then
            Dsp_Str = LTrim(RTrim(Dsp_Str))
        End If
        oObj.Range(nCol1).Value = Dsp_Str

        ' Each style step runs only for a non-default argument, so 0, "" or False leave the
        ' existing formatting as it is rather than clearing it.
        If nColor <> 0 Then
            oObj.Range(nCol1).Interior.ColorIndex = nColor
        End If

        If cFont > "" Then
            oObj.Range(nCol1).Font.Name = cFont
        End If

        If nSize > 0 Then
            oObj.Range(nCol1).Font.Size = nSize
        End If

        If lBold Then
            oObj.Range(nCol1).Font.Bold = lBold
        End If

        If lUnderline Then
            oObj.Range(nCol1).Font.Underline = lUnderline
        End If
        If nHeight > 0 Then
            oObj.Range(nCol1).RowHeight = nHeight
        End If

        '邊框實線
        If cBorder > "" Then
            ' cBorder is read by position: characters 1 to 4 are top, bottom, left and right, and
            ' "1" gives that edge weight 2. For example, "0101" draws bottom and right, and a
            ' shorter string leaves the missing edges alone.
            If Mid(cBorder, 1, 1) = "1" Then
                oObj.Range(nCol1).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop).Weight = 2
            End If
            If Mid(cBorder, 2, 1) = "1" Then
                oObj.Range(nCol1).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).Weight = 2
            End If
            If Mid(cBorder, 3, 1) = "1" Then
                oObj.Range(nCol1).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft).Weight = 2
            End If
            If Mid(cBorder, 4, 1) = "1" Then
                oObj.Range(nCol1).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).Weight = 2
            End If
        End If

        '文字換行
        If WrapText Then
            oObj.Range(nCol1).WrapText = WrapText
        End If
        ' Returns True whenever it finishes; COM errors reach the caller as exceptions.
        Return True
    End Function

    Public Function GetExcelCol(Col As Integer) As String
        Dim Ch As String = ""

        ' Columns above 26 get a leading letter. For Col=28, (28-1)\26+64=65 gives "A" and 28 Mod
        ' 26=2 gives "B", so the result is "AB".
        If Col > 26 Then
            Ch = Chr((Col - 1) \ 26 + 64)  '數字轉成英文字母
        End If

        ' A multiple of 26 has remainder 0 and becomes "Z", so 26 gives "Z" and 52 gives "AZ".
        If Col Mod 26 = 0 Then
            Ch = Ch + "Z"
        Else
            Ch = Ch + Chr(Col Mod 26 + 64)
        End If

        Return Ch
    End Function
    '----------------------------
    ' 開啟 Excel範本檔
    '----------------------------
    ' 會先判斷 檔案是否存在
    '----------------------------------------------------
    Public Function PubOpenExcel(ByRef oRObj As Microsoft.Office.Interop.Excel.Application, cVFileName As String) As Boolean
        Try
            ' A missing file raises an error whose description names the file; the outer Catch
            ' raises it again for the caller.
            If Not (My.Computer.FileSystem.FileExists(cVFileName)) Then
                Err.Description = cVFileName & "，檔案不存在。"
                Err.Raise(1)
            Else
                Try
                    ' Any failure to open the workbook is reported as an Excel installation
                    ' message, and the exception's own details are dropped.
                    oRObj.Workbooks.Open(cVFileName)
                Catch ex As Exception
                    Err.Description = "請安裝「Microsoft Office Excel」。" & Fun_Days.strNewLine & "請勿安裝隨機免費版如 Office Starter。"
                    Err.Raise(1)
                End Try
            End If

        Catch ex As Exception
            Err.Description = Err.Description
            Err.Raise(1)
        End Try

        Return True
    End Function
    Public Function PubOpenExcelApplication(ByRef oRObj As Microsoft.Office.Interop.Excel.Application) As Boolean
        Try
            ' Late binding by ProgID, so a machine without Excel fails here at run time.
            oRObj = CreateObject("Excel.Application")
        Catch ex As Exception
            Err.Description = "請安裝「Microsoft Office Excel」。" & Fun_Days.strNewLine & "請勿安裝隨機免費版如 Office Starter。"
            Err.Raise(1)
        End Try

        Return True
    End Function

    Public Function SetStr(ByVal cnStr As String, Optional ByVal nLen As Integer = 10, Optional cSeat As String = "L") As String
        Dim [cStr] As String, m_nlen As Integer, m_ext As Integer
        [cStr] = Fun_Days.Trim(cnStr)
        m_nlen = TxtLen([cStr])

        ' Text already at or over nLen comes back trimmed but not shortened.
        If m_nlen < nLen Then
            Select Case UCase(cSeat) 'R=置右以 空白,  L=置左, 其他=置中
                Case "R"
                    [cStr] = Right(Space(nLen) + [cStr], nLen)
                Case "L"
                    [cStr] = Left([cStr] + Space(nLen), nLen)
                Case Else
                    ' Centring puts the odd extra space on the left. For "AB" with nLen 5, m_ext=1
                    ' and (5+2) Mod 2=1, giving two spaces, "AB", then one space.
                    m_ext = (nLen - m_nlen) \ 2
                    [cStr] = Space(m_ext + ((nLen + m_nlen) Mod 2)) + [cStr] + Space(m_ext)
            End Select
        End If
        Return [cStr]
    End Function
    Public Function TxtLen(ByVal cnStr As String) As Integer
        Dim I As Integer, nLen As Integer
        nLen = -1
        If Not IsDBNull(nLen) Then
            nLen = 0
            For I = 1 To Len(cnStr)
                ' Characters whose Asc code is not positive count as two. Under a double-byte
                ' system code page, wide characters return negative codes, so this measures
                ' display width; an empty string gives 0.
                If Asc(Mid$(cnStr, I, 1)) > 0 Then
                    nLen = nLen + 1
                Else
                    nLen = nLen + 2
                End If
            Next
        End If
        Return nLen
    End Function

    Public Function pub_open_prnExcel(ByRef oRObj As Microsoft.Office.Interop.Excel.Application, by_cFileCopy As String, ByRef referrmessage As String) As Boolean
        Dim blaccess_ok As Boolean = False
        Dim cerrmessage As String = ""
        referrmessage = ""
        Try
            Try
                ' 改用 不靠.DLL 方式.
                PubOpenExcelApplication(X1)
                PubOpenExcel(X1, by_cFileCopy)
                X1.Visible = True
                blaccess_ok = True
            Catch ex As Exception
                blaccess_ok = False
            End Try

            ' -----------------
            If Not blaccess_ok Then
                Try
                    ' The fallback hands the file path to Pub_call_process; its error text is kept
                    ' for the combined message.
                    Pub_call_process(by_cFileCopy, True, "", True)
                    blaccess_ok = True
                Catch ex As Exception
                    cerrmessage = Err.Description
                    blaccess_ok = False
                End Try
            End If

            ' Raised only when both routes failed, so the outer Catch turns it into referrmessage
            ' and returns False.
            If Not blaccess_ok Then
                Err.Description = "請安裝 MICROSOFT OFFICE 2016(含)以上 正式版本." & vbCrLf2 & cerrmessage
                Err.Raise(1)
            End If


            ' -----------------

            Return True
        Catch ex As Exception
            referrmessage = Err.Description
            Return False
        End Try

    End Function


    Public Function fun_excel_font(ByRef font As HSSFFont, byintsize As Integer, bybold As Boolean, Optional byColor As Short = 0) As Boolean
        '加入中文字型大小
        Try

            ' Size is always set, while bold and colour change only when asked for, so a colour of
            ' 0 keeps the font's current colour.
            font.FontHeightInPoints = byintsize
            If bybold Then
                font.Boldweight = NPOI.SS.UserModel.FontBoldWeight.Bold
            End If
            If byColor <> 0 Then
                font.Color = byColor
            End If
            ' The font name is fixed here whatever the caller passes.
            font.FontName = "新細明體"

        Catch ex As Exception

            ' Any NPOI error returns False instead of propagating.
            Return False
        End Try

        Return True
    End Function
End Module
