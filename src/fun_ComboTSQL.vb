''' <summary>
''' Returns a fixed SQL query giving cNo/cText pairs from TBA106.
''' </summary>
Module fun_ComboTSQL
    '產生下拉選單語法
    Public Function fun_ComboWarehouseTSQL()
        ' Rows with C08 'Y' or NULL are dropped, sorted by C12 then A01.
        Return "Select A01 as cNo,C01 as cText from TBA106 " & _
               " where C08<>'Y'" & _
               " order by C12,A01"
    End Function
End Module
