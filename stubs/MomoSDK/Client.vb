' Stand-in for the momo client library (MomoSDK), used on machines that can't reach momo:
' every answer is computed from the request against a local store of JSON files (see README.md).

Imports System.IO
Imports System.Linq

Namespace MomoSDK

    ''' <summary>
    ''' momo vendor (SCM) client. Built from the shop's login fields; each query logs in with them.
    ''' A wrong login, a bad date range or an unreadable store is reported in the answer
    ''' (resultCode/resultMessage, and LastResultCode/LastResultMessage here), never thrown.
    ''' </summary>
    Public Class Client

        ''' <summary>Delivery type of the unsent-order query.</summary>
        Public Enum DeliveryType
            ''' <summary>廠商宅配 (vendor ships to the customer's address).</summary>
            HomeDelivery = 0
            ''' <summary>超商 (convenience-store pickup).</summary>
            ConvenienceStore = 1
        End Enum

        Public Const CodeSuccess As String = "0000"
        Public Const CodeLoginFailed As String = "1001"
        Public Const CodeBadQuery As String = "1002"
        Public Const CodeSystemError As String = "9999"

        Public ReadOnly Property TaxId As String          ' 統一編號
        Public ReadOnly Property EntpCode As String       ' 廠商編號
        Public ReadOnly Property Password As String       ' 密碼
        Public ReadOnly Property OtpLast3 As String       ' momo OTP 序號後 3 碼

        ''' <summary>resultCode of the last query ("0000" = success).</summary>
        Public ReadOnly Property LastResultCode As String = ""
        ''' <summary>resultMessage of the last query.</summary>
        Public ReadOnly Property LastResultMessage As String = ""

        Public Sub New(taxId As String, entpCode As String, password As String, otpLast3 As String)
            Me.TaxId = If(taxId, "").Trim()
            Me.EntpCode = If(entpCode, "").Trim()
            Me.Password = If(password, "")
            Me.OtpLast3 = If(otpLast3, "").Trim()
        End Sub

        ''' <summary>
        ''' Unsent orders (未出貨) of the given delivery type whose order date lies in
        ''' fromDate..toDate (whole days, both ends included). One entry per item line.
        ''' </summary>
        Public Function QueryUnsendOrders(delyType As DeliveryType, fromDate As Date, toDate As Date) As Models.Order.UnsendCompanyQuery.Response
            Dim res As New Models.Order.UnsendCompanyQuery.Response()
            Dim code As String = CodeSuccess, message As String = "成功"
            Try
                Dim folder As String = Nothing
                If Check(fromDate, toDate, folder, code, message) Then
                    Dim wanted As String = If(delyType = DeliveryType.ConvenienceStore, StandInStore.DelyStore, StandInStore.DelyHome)
                    Dim orders = StandInStore.ReadList(Of StandInStore.StoreOrder)(folder, "orders.json")
                    Dim picked = orders.
                        Select(Function(o) New With {.Order = o, .At = StandInStore.ParseDate(o.orderDate, "orders.json", o.completeOrderNo), .Type = StandInStore.CheckDelyType(o)}).
                        Where(Function(x) x.Type = wanted AndAlso x.At.Date >= fromDate.Date AndAlso x.At.Date <= toDate.Date).
                        OrderBy(Function(x) x.At).ToList()
                    For Each x In picked
                        For Each line In If(x.Order.lines, New List(Of StandInStore.StoreLine))
                            res.dataList.Add(StandInStore.ToData(x.Order, line, x.At))
                            res.decryptedDataList.Add(StandInStore.ToData(x.Order, line, x.At))
                        Next
                    Next
                End If
            Catch ex As Exception
                res.dataList.Clear()
                res.decryptedDataList.Clear()
                code = CodeSystemError
                message = "系統錯誤：" & ex.Message
            End Try
            res.resultCode = code
            res.resultMessage = message
            _LastResultCode = code
            _LastResultMessage = message
            Return res
        End Function

        ''' <summary>
        ''' Accounting (對帳) order lines whose ORDER_DATE lies in fromDate..toDate (whole days, both
        ''' ends included). On failure the list is empty; see LastResultCode/LastResultMessage.
        ''' </summary>
        Public Function QueryAccountingOrders(fromDate As Date, toDate As Date) As List(Of Models.Accounting.Order.Response)
            Dim result As New List(Of Models.Accounting.Order.Response)
            Dim code As String = CodeSuccess, message As String = "成功"
            Try
                Dim folder As String = Nothing
                If Check(fromDate, toDate, folder, code, message) Then
                    Dim rows = StandInStore.ReadList(Of Models.Accounting.Order.Response)(folder, "accounting.json")
                    result = rows.
                        Select(Function(r) New With {.Row = r, .At = StandInStore.ParseDate(r.ORDER_DATE, "accounting.json", r.COMPLETE_ORDER_NO)}).
                        Where(Function(x) x.At.Date >= fromDate.Date AndAlso x.At.Date <= toDate.Date).
                        OrderBy(Function(x) x.At).
                        Select(Function(x) x.Row).ToList()
                End If
            Catch ex As Exception
                result = New List(Of Models.Accounting.Order.Response)
                code = CodeSystemError
                message = "系統錯誤：" & ex.Message
            End Try
            _LastResultCode = code
            _LastResultMessage = message
            Return result
        End Function

        ' Login against <DataFolder>/momo/<EntpCode>/login.json and date-range check.
        Private Function Check(fromDate As Date, toDate As Date, ByRef folder As String, ByRef code As String, ByRef message As String) As Boolean
            If TaxId = "" OrElse EntpCode = "" OrElse Password = "" OrElse OtpLast3 = "" Then
                code = CodeLoginFailed
                message = "登入失敗：統一編號、廠商編號、密碼、OTP序號後3碼皆須輸入"
                Return False
            End If
            folder = StandInStore.VendorFolder(EntpCode)
            Dim login As StandInStore.StoreLogin = Nothing
            If Directory.Exists(folder) Then
                login = StandInStore.ReadObject(Of StandInStore.StoreLogin)(folder, "login.json")
            End If
            If login Is Nothing OrElse
               Not String.Equals(If(login.taxId, "").Trim(), TaxId, StringComparison.Ordinal) OrElse
               Not String.Equals(If(login.password, ""), Password, StringComparison.Ordinal) OrElse
               Not String.Equals(If(login.otpLast3, "").Trim(), OtpLast3, StringComparison.Ordinal) Then
                code = CodeLoginFailed
                message = "登入失敗：統一編號、廠商編號、密碼或OTP序號後3碼錯誤"
                Return False
            End If
            If toDate.Date < fromDate.Date Then
                code = CodeBadQuery
                message = "查詢條件錯誤：結束日期不可早於開始日期"
                Return False
            End If
            Return True
        End Function

    End Class

End Namespace
