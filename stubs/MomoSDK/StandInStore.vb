' Stand-in for the momo client library (MomoSDK), used on machines that can't reach momo:
' this part finds and reads the local store of JSON files that answers instead of momo.

Imports System.Globalization
Imports System.IO
Imports Newtonsoft.Json

Namespace MomoSDK

    ''' <summary>Store access: SeltaLor.ini [StandIn] DataFolder, then &lt;DataFolder&gt;/momo/&lt;vendor code&gt;/*.json.</summary>
    Friend Module StandInStore

        Friend Const DelyHome As String = "廠商宅配"
        Friend Const DelyStore As String = "超商"

        Friend Class StoreLogin
            Public taxId As String
            Public password As String
            Public otpLast3 As String
        End Class

        Friend Class StoreOrder
            Public completeOrderNo As String
            Public orderDate As String
            Public delyType As String
            Public delyGbStr As String
            Public delyHopeDate As String
            Public custName As String
            Public receiver As String
            Public receiverMobile As String
            Public receiverTel As String
            Public postNo As String
            Public receiverAddr As String
            Public slipNo As String
            Public msg As String
            Public lines As List(Of StoreLine)
        End Class

        Friend Class StoreLine
            Public goodsCode As String
            Public goodsName As String
            Public goodsDtCode As String
            Public goodsDtInfo As String
            Public entpGoodsNo As String
            Public syslast As String
            Public salePrice As String
        End Class

        ''' <summary>Full path of &lt;DataFolder&gt;/momo/&lt;entpCode&gt;.</summary>
        Friend Function VendorFolder(entpCode As String) As String
            Return Path.Combine(Path.Combine(DataFolder(), "momo"), entpCode)
        End Function

        ''' <summary>[StandIn] DataFolder from SeltaLor.ini beside the program, relative to it; default StandInData.</summary>
        Friend Function DataFolder() As String
            Dim baseDir As String = AppDomain.CurrentDomain.BaseDirectory
            Dim value As String = Nothing
            Dim ini As String = Path.Combine(baseDir, "SeltaLor.ini")
            If File.Exists(ini) Then
                Dim section As String = ""
                For Each raw In File.ReadAllLines(ini)
                    Dim line As String = raw.Trim()
                    If line = "" OrElse line.StartsWith(";") OrElse line.StartsWith("#") Then Continue For
                    If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                        section = line.Substring(1, line.Length - 2).Trim()
                        Continue For
                    End If
                    Dim eq As Integer = line.IndexOf("="c)
                    If eq > 0 AndAlso String.Equals(section, "StandIn", StringComparison.OrdinalIgnoreCase) AndAlso
                       String.Equals(line.Substring(0, eq).Trim(), "DataFolder", StringComparison.OrdinalIgnoreCase) Then
                        value = line.Substring(eq + 1).Trim().Trim(""""c)
                    End If
                Next
            End If
            If String.IsNullOrEmpty(value) Then value = "StandInData"
            ' Either slash works, so one ini serves Windows and Mono.
            value = value.Replace("\"c, Path.DirectorySeparatorChar).Replace("/"c, Path.DirectorySeparatorChar)
            Return Path.GetFullPath(Path.Combine(baseDir, value))
        End Function

        Friend Function ReadObject(Of T As Class)(folder As String, fileName As String) As T
            Dim file As String = Path.Combine(folder, fileName)
            If Not IO.File.Exists(file) Then Return Nothing
            Return JsonConvert.DeserializeObject(Of T)(IO.File.ReadAllText(file))
        End Function

        ''' <summary>A JSON array file; a missing file reads as an empty list.</summary>
        Friend Function ReadList(Of T)(folder As String, fileName As String) As List(Of T)
            Dim file As String = Path.Combine(folder, fileName)
            If Not IO.File.Exists(file) Then Return New List(Of T)
            Return If(JsonConvert.DeserializeObject(Of List(Of T))(IO.File.ReadAllText(file)), New List(Of T))
        End Function

        Private ReadOnly DateFormats As String() = {
            "yyyy/MM/dd", "yyyy/M/d", "yyyy-MM-dd", "yyyyMMdd",
            "yyyy/MM/dd HH:mm", "yyyy/MM/dd HH:mm:ss", "yyyy/M/d H:mm", "yyyy/M/d H:mm:ss",
            "yyyy-MM-dd HH:mm", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-ddTHH:mm:ss", "yyyyMMddHHmmss"}

        ''' <summary>Parses a store date; an unreadable one is a store error naming file and order.</summary>
        Friend Function ParseDate(text As String, fileName As String, orderNo As String) As Date
            Dim d As Date
            If Date.TryParseExact(If(text, "").Trim(), DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            Throw New InvalidDataException(String.Format("{0}：訂單 {1} 的日期「{2}」無法解讀", fileName, orderNo, text))
        End Function

        Friend Function CheckDelyType(o As StoreOrder) As String
            Dim t As String = If(o.delyType, "").Trim()
            If t <> DelyHome AndAlso t <> DelyStore Then
                Throw New InvalidDataException(String.Format("orders.json：訂單 {0} 的 delyType「{1}」須為「{2}」或「{3}」", o.completeOrderNo, o.delyType, DelyHome, DelyStore))
            End If
            Return t
        End Function

        Friend Function ToData(o As StoreOrder, line As StoreLine, orderedAt As Date) As Models.Order.UnsendCompanyQuery.Response.Data
            Return New Models.Order.UnsendCompanyQuery.Response.Data With {
                .completeOrderNo = o.completeOrderNo,
                .lastPricDate = orderedAt.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture),
                .delyHopeDate = o.delyHopeDate,
                .delyGbStr = o.delyGbStr,
                .custName = o.custName,
                .receiver = o.receiver,
                .receiverMobile = o.receiverMobile,
                .receiverTel = o.receiverTel,
                .postNo = o.postNo,
                .receiverAddr = o.receiverAddr,
                .slipNo = o.slipNo,
                .msg = o.msg,
                .goodsCode = line.goodsCode,
                .goodsName = line.goodsName,
                .goodsDtCode = line.goodsDtCode,
                .goodsDtInfo = line.goodsDtInfo,
                .entpGoodsNo = line.entpGoodsNo,
                .syslast = line.syslast,
                .salePrice = line.salePrice}
        End Function

    End Module

End Namespace
