''' <summary>
''' Supplies the shipping-order codes 9, 1 and X in two forms: a SQL expression that derives the
''' code from column C52, and fillers that load the same codes with display texts into a ComboBox or
''' a grid combo column. Ft_TBA011_WHC09 returns the table source for warehouse lookups, chosen by
''' the PuC109 setting.
''' </summary>
Module Fun_App9
    ''' <summary>
    ''' 回出貨順序
    ''' </summary>
    Public Function fun_出貨順序公版(ByVal strTable別名 As String) As String
        Dim tmpstr As String = ""
        ' strTable別名 prefixes C52, so "T." yields tests on T.C52. The nested Ft_IIF calls map '9'
        ' and '1' to themselves and anything else to 'X'.
        tmpstr = MLogin.Ft_IIF(strTable別名 & "C52='9'", "'9'", MLogin.Ft_IIF(strTable別名 & "C52='1'", "'1'", "'X'"))
        Return (tmpstr)
    End Function

    ''' <summary>
    ''' 回出貨順序表頭
    ''' </summary>
    Public Function fun_出貨順序公版(ByVal objCombo As System.Windows.Forms.ComboBox, Optional ByVal leSpace As Boolean = False) As Boolean
        ' strDB holds the stored codes and strTX holds the texts at the same index.
        ' ComboListsNotDB receives both arrays, so they must stay the same length.
        Dim strDB() As String
        Dim strTX() As String
        ' leSpace puts an empty code first, labelled 不區分, so the list can also select all orders.
        If leSpace = True Then
            ReDim strDB(3)
            ReDim strTX(3)
            strDB(0) = ""
            strTX(0) = fw("不區分")
            strDB(1) = "9"
            strTX(1) = fw("正常")
            strDB(2) = "1"
            strTX(2) = fw("優先出貨")
            strDB(3) = "X"
            strTX(3) = fw("暫不出貨")
        Else
            ReDim strDB(2)
            ReDim strTX(2)
            strDB(0) = "9"
            strTX(0) = fw("正常")
            strDB(1) = "1"
            strTX(1) = fw("優先出貨")
            strDB(2) = "X"
            strTX(2) = fw("暫不出貨")
        End If
        ComboListsNotDB(objCombo, strDB, strTX)
        Return (True)
    End Function
    ''' <summary>
    ''' 回出貨順序表頭
    ''' </summary>
    Public Function fun_出貨順序公版(ByVal objCombo As System.Windows.Forms.DataGridViewComboBoxColumn, Optional ByVal leSpace As Boolean = False) As Boolean
        Dim strDB() As String
        Dim strTX() As String
        ' Same lists as the ComboBox overload, so the codes here must match it and the SQL
        ' expression.
        If leSpace = True Then
            ReDim strDB(3)
            ReDim strTX(3)
            strDB(0) = ""
            strTX(0) = fw("不區分")
            strDB(1) = "9"
            strTX(1) = fw("正常")
            strDB(2) = "1"
            strTX(2) = fw("優先出貨")
            strDB(3) = "X"
            strTX(3) = fw("暫不出貨")
        Else
            ReDim strDB(2)
            ReDim strTX(2)
            strDB(0) = "9"
            strTX(0) = fw("正常")
            strDB(1) = "1"
            strTX(1) = fw("優先出貨")
            strDB(2) = "X"
            strTX(2) = fw("暫不出貨")
        End If
        ComboListsNotDB(objCombo, strDB, strTX)
        Return (True)
    End Function

    ''' <summary>
    ''' 傳回倉庫代號的TABLE
    ''' </summary>
    ''' <param name="byWHID">倉庫代號</param>
    Public Function Ft_TBA011_WHC09(ByVal byWHID As String) As String
        Dim tmpsql As String
        ' When PuC109 is A, a per-store subquery on TBA011WH filtered by warehouse A02 replaces
        ' TBA011, and C01 is renamed C09. Callers can then read A01 and C09 from either source.
        If PuC109 = "A" Then
            '這是各店的倉庫明細
            tmpsql = "(select A01,C01 as C09 from TBA011WH where A02={0})"
            tmpsql = String.Format(tmpsql, SqlInsert(byWHID))
        Else
            tmpsql = "TBA011"
        End If
        Ft_TBA011_WHC09 = tmpsql
    End Function
End Module
