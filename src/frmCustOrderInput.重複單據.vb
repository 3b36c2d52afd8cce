' Checks table TBB009L for an existing record before an import adds a new one, with one function
' each for orders, sales and quotations. Each function first builds a query from the date, name,
' mobile and phone values. When a platform order number is supplied and the import flag is one the
' function lists, the query is replaced by one keyed on C89 and filtered on C86 by source. The
' caller reads the result in two parts: True with an empty msgx means no match, True with text
' means a likely duplicate, and False means the check itself failed.
Imports CenterControl
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Web

Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 確認是否已有訂單
    ''' </summary>
    Public Function frmGet_doubleTBB009L_訂單(ByVal date1 As String, ByVal name1 As String, ByVal cell1 As String, ByVal phone1 As String,
                               ByVal bystr平台單號 As String,
                          ByVal byInfileFlag As String,
                          ByRef msgx As String) As Boolean
        Dim strExc1 As String = ""
        ' The default warning names the date, name and mobile. It is replaced below only when the
        ' platform-number query is used.
        Dim msg1 As String = Fun_frmAuto.fw("" & _
   "日期:" & date1.Trim & " " & _
   "姓名:" & name1.Trim & " " & _
   "手機:" & cell1.Trim & " " & _
   "已有訂單,可能重覆匯入.")
        ' Cleared first so the caller never sees stale text left in the ByRef argument.
        msgx = ""
        Try
            ' "top 1 A01" is enough because only the existence of a matching row matters, not its
            ' content.
            strExc1 = " select top 1 A01 from TBB009L"
            strExc1 &= " where C49=" & SqlInsert(name1, False)
            strExc1 &= " and C50=" & SqlInsert(cell1, False)
            strExc1 &= " and C51=" & SqlInsert(phone1, False)
            ' Only rows whose C45 is '1' or '3' count as existing orders.
            strExc1 &= " and C45 in('1','3')"
            ' The date may match either C53 or C01, so a record counts whichever of the two
            ' columns holds the date.
            strExc1 &= " and (C53=" & SqlInsert(date1, False) & " or  C01=" & SqlInsert(date1, False) & ")"

            ' A blank or whitespace-only platform number keeps the contact-based query. A flag
            ' missing from the list below also keeps it, even when a number is given.
            If bystr平台單號.Trim <> "" Then
                Select Case byInfileFlag
                    Case "shopee_", "ruten", "market", "WIXNew", "meetshop", "1Shop", "LiteShop", "momoshopSB", "momoshop", "momo購物超取", "momoC1105", "PCStation", "小樹購", "WACA", "SHOP2000"
                        ' This rebuilds strExc1 from scratch, so the name, phone and date
                        ' conditions above are dropped. A platform match alone is enough.
                        strExc1 = " select top 1 A01 from TBB009L"
                        strExc1 &= " where C45 in('1','3')"
                        strExc1 &= String.Format(" and C89={0}", SqlInsert(bystr平台單號, False))
                        ' This blocks a blank C89 from matching. The blank case is already skipped
                        ' at the If above, so an empty stored value never counts as a duplicate
                        ' here.
                        strExc1 &= " and C89<>''"
                        ' Every flag accepted by the outer Case has a branch here. Each branch
                        ' opens a group with "And(" and closes it with the trailing ") ".
                        Select Case byInfileFlag
                            Case "shopee_"
                                ' Shopee imports are checked against three C86 tags joined by "or"
                                ' inside one group. This catches an order already brought in under
                                ' any of the Shopee source names.
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "shopee")
                                strExc1 &= MLogin.Ft_Like("or", "C86", "shopee_")
                                strExc1 &= MLogin.Ft_Like("or", "C86", "shopee_API") & ") "
                            Case "ruten"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "ruten") & ") "
                            Case "market"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "market") & ") "
                            Case "WIXNew"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "WIXNew") & ") "
                            Case "meetshop"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "meetshop") & ") "
                            Case "momoshop"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "momoshop") & ") "
                            Case "momoshopSB"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "momoshopSB") & ") "
                            Case "momo購物超取"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "momo購物超取") & ") "
                            Case "1Shop"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "1Shop") & ") "
                            Case "LiteShop"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "LiteShop") & ") "
                            Case "momoC1105"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "momoC1105") & ") "
                            ' These flags reuse byInfileFlag itself as the C86 value instead of a
                            ' literal.
                            Case "PCStation", "小樹購", "WACA", "SHOP2000"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", byInfileFlag) & ") "
                        End Select

                        msg1 = Fun_frmAuto.fw("" & _
                            "平台單號:" & bystr平台單號 & " " & _
                              "已有訂單,重覆匯入.")
                End Select
            End If

            ' An empty string from Fun_GetData is treated as no row found. Any other value means a
            ' matching record exists and the warning is returned.
            If Fun_GetData(AdoConn1, strExc1) = "" Then
                msgx = ""
            Else
                msgx = msg1
            End If
            ' True means the query ran. Whether a duplicate was found is told only by msgx.
            Return True

        Catch ex As Exception
            Err.Description = Err.Description
            ' On failure the error text goes into msgx and False is returned, so the caller can
            ' tell a failed check from a found duplicate.
            msgx = Fun_frmAuto.fw(Err.Description)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' 確認是否已有銷單
    ''' </summary>
    Public Function frmGet_doubleTBB009L_銷售(ByVal date1 As String, ByVal name1 As String, ByVal cell1 As String, ByVal phone1 As String,
                          ByVal bystr平台單號 As String,
                     ByVal byInfileFlag As String,
                     ByRef msgx As String) As Boolean
        Dim strExc1 As String = ""
        ' Same pattern as the order check, but the default warning speaks of a sales record.
        Dim msg1 As String = Fun_frmAuto.fw("" & _
   "日期:" & date1.Trim & " " & _
   "姓名:" & name1.Trim & " " & _
   "手機:" & cell1.Trim & " " & _
   "已有銷單,可能重覆匯入.")
        msgx = ""
        Try
            strExc1 = " select top 1 A01 from TBB009L"
            ' Unlike the order check, the date must match C01 only.
            strExc1 &= " where C01=" & SqlInsert(date1, False)
            strExc1 &= " and C49=" & SqlInsert(name1, False)
            strExc1 &= " and C50=" & SqlInsert(cell1, False)
            strExc1 &= " and C51=" & SqlInsert(phone1, False)
            ' Only rows with C45 = '3' count as sales. So a row with C45 = '1' can trigger the
            ' order warning but not this one.
            strExc1 &= " and C45='3'"


            ' The platform branch here covers fewer flags than the order check. For example,
            ' "momoC1105" with a platform number still uses the contact query below.
            If bystr平台單號.Trim <> "" Then
                Select Case byInfileFlag
                    Case "shopee_", "ruten", "market", "WIXNew", "momoshopSB", "momoshop"
                        strExc1 = " select top 1 A01 from TBB009L"
                        strExc1 &= " where C45='3'"
                        ' No C89<>'' condition is added here, unlike the order check.
                        strExc1 &= String.Format(" and C89={0}", SqlInsert(bystr平台單號, False))
                        Select Case byInfileFlag
                            Case "shopee_"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "shopee")
                                strExc1 &= MLogin.Ft_Like("or", "C86", "shopee_")
                                strExc1 &= MLogin.Ft_Like("or", "C86", "shopee_API") & ") "
                            Case "ruten"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "ruten") & ") "
                            Case "market"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "market") & ") "
                            Case "WIXNew"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "WIXNew") & ") "
                            Case "momoshop"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "momoshop") & ") "
                            Case "momoshopSB"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "momoshopSB") & ") "
                        End Select
                        ' The platform number and the message text are joined with no space
                        ' between them.
                        msg1 = Fun_frmAuto.fw("" & _
                            "平台單號:" & bystr平台單號 & "" & _
                              "已有銷單,重覆匯入.")
                End Select
            End If

            ' Same reading as the order check: a non-empty result means a sales record already
            ' exists.
            If Fun_GetData(AdoConn1, strExc1) = "" Then
                msgx = ""
            Else
                msgx = msg1
            End If
            Return True

        Catch ex As Exception
            ' Errors are reported the same way as in the order check.
            Err.Description = Err.Description
            msgx = Fun_frmAuto.fw(Err.Description)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' 確認是否已有報價單
    ''' </summary>
    Public Function frmGet_doubleTBB009L_報價(ByVal date1 As String, ByVal name1 As String, ByVal cell1 As String, ByVal phone1 As String,
                         ByVal bystr平台單號 As String,
                     ByVal byInfileFlag As String,
                     ByRef msgx As String) As Boolean
        Dim strExc1 As String = ""
        ' Default warning for an existing quotation, keyed to the contact values.
        Dim msg1 As String = Fun_frmAuto.fw("" & _
   "日期:" & date1.Trim & " " & _
   "姓名:" & name1.Trim & " " & _
   "手機:" & cell1.Trim & " " & _
   "已有報價單,可能重覆匯入.")
        msgx = ""
        Try
            strExc1 = " select top 1 A01 from TBB009L"
            ' Quotations are matched on C53 only. There is no C45 filter; instead C48 must be
            ' non-empty.
            strExc1 &= " where C53=" & SqlInsert(date1, False)
            strExc1 &= " and C49=" & SqlInsert(name1, False)
            strExc1 &= " and C50=" & SqlInsert(cell1, False)
            strExc1 &= " and C51=" & SqlInsert(phone1, False)
            strExc1 &= " and C48<>''"

            ' Only the four flags listed below switch this check to the platform-number query.
            If bystr平台單號.Trim <> "" Then
                Select Case byInfileFlag
                    Case "shopee_", "ruten", "market", "WIXNew"
                        strExc1 = " select top 1 A01 from TBB009L"
                        ' With no C45 condition here, the WHERE clause begins directly with the
                        ' C89 match.
                        strExc1 &= String.Format(" where C89={0}", SqlInsert(bystr平台單號, False))
                        strExc1 &= " and C48<>''"

                        ' Worked case: flag "ruten" with number "A1" gives a query of the form
                        ' "where C89=<A1> and C48<>'' And( …ruten… ) ".
                        Select Case byInfileFlag
                            Case "shopee_"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "shopee")
                                strExc1 &= MLogin.Ft_Like("or", "C86", "shopee_")
                                strExc1 &= MLogin.Ft_Like("or", "C86", "shopee_API") & ") "
                            Case "ruten"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "ruten") & ") "
                            Case "market"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "market") & ") "
                            Case "WIXNew"
                                strExc1 &= MLogin.Ft_Like("And(", "C86", "WIXNew") & ") "
                        End Select

                        msg1 = Fun_frmAuto.fw("" & _
                            "平台單號:" & bystr平台單號 & "" & _
                              "已有報價單,重覆匯入.")
                End Select
            End If

            ' Any returned A01 value means a quotation with this key already exists.
            If Fun_GetData(AdoConn1, strExc1) = "" Then
                msgx = ""
            Else
                msgx = msg1
            End If
            Return True

        Catch ex As Exception
            ' Failures set msgx and return False, as in the other two checks.
            Err.Description = Err.Description
            msgx = Fun_frmAuto.fw(Err.Description)
            Return False
        End Try

    End Function

End Class
