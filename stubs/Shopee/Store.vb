' Stand-in for the Shopee client libraries (API v1 "ShopeeSDK" and API v2 "ShopeeSdkV2"), used on
' machines that can't reach Shopee: every answer is computed from a local store of JSON files.
' This file holds the store itself (shared by v1 and v2): where it is, how a shop's files are read
' and written back. Nothing here is public.
Imports System.IO
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace Global.ShopeeStandIn

    ''' <summary>One listing in items.json.</summary>
    Friend Class StoreItem
        Public item_id As Long
        Public item_name As String
        Public item_sku As String
        Public item_status As String
        Public create_time As Long
        Public update_time As Long
        Public price As Double
        Public stock As Integer
        Public reserved_stock As Integer
        Public models As List(Of StoreModel)
        <JsonExtensionData> Public extra As IDictionary(Of String, JToken)

        Friend Function HasModel() As Boolean
            Return models IsNot Nothing AndAlso models.Count > 0
        End Function

        ''' <summary>Status as SeltaLor's library spells it; "SELLER_DELETE" is DELETED.</summary>
        Friend Function Status() As String
            Dim s As String = If(item_status, "NORMAL").Trim().ToUpperInvariant()
            If s = "" Then s = "NORMAL"
            If s = "SELLER_DELETE" Then s = "DELETED"
            Return s
        End Function
    End Class

    ''' <summary>One model (variation) of a listing; tier holds the option name chosen in each tier.</summary>
    Friend Class StoreModel
        Public model_id As Long
        Public model_sku As String
        Public tier As List(Of String)
        Public price As Double
        Public stock As Integer
        Public reserved_stock As Integer
        <JsonExtensionData> Public extra As IDictionary(Of String, JToken)

        Friend Function Name() As String
            If tier Is Nothing Then Return ""
            Return String.Join(",", tier)
        End Function
    End Class

    ''' <summary>One order in orders.json, with its lines and its escrow (income) figures.</summary>
    Friend Class StoreOrder
        Public order_sn As String
        Public order_status As String
        Public create_time As Long
        Public update_time As Long
        Public ship_by_date As Long
        Public buyer_username As String
        Public message_to_seller As String
        Public note As String
        Public payment_method As String
        Public shipping_carrier As String
        Public package_number As String
        Public tracking_number As String
        Public recipient_address As StoreAddress
        Public items As List(Of StoreOrderLine)
        Public escrow As StoreEscrow
        <JsonExtensionData> Public extra As IDictionary(Of String, JToken)

        Friend Function Lines() As List(Of StoreOrderLine)
            Return If(items, New List(Of StoreOrderLine))
        End Function

        Friend Function Income() As StoreEscrow
            Return If(escrow, New StoreEscrow)
        End Function

        ''' <summary>What the buyer paid: lines at discounted price, plus the shipping fee the buyer
        ''' paid, less coins, vouchers and the Shopee discount.</summary>
        Friend Function TotalAmount() As Double
            Dim e As StoreEscrow = Income()
            Dim sum As Double = 0
            For Each l As StoreOrderLine In Lines()
                sum += l.discounted_price * l.quantity
            Next
            Return Math.Round(sum + e.buyer_paid_shipping_fee - e.coins - e.voucher_from_seller - e.voucher_from_shopee - e.shopee_discount, 2)
        End Function
    End Class

    Friend Class StoreAddress
        Public name As String
        Public phone As String
        Public zipcode As String
        Public full_address As String
        <JsonExtensionData> Public extra As IDictionary(Of String, JToken)
    End Class

    ''' <summary>One order line; prices are per unit.</summary>
    Friend Class StoreOrderLine
        Public item_id As Long
        Public item_name As String
        Public item_sku As String
        Public model_id As Long
        Public model_name As String
        Public model_sku As String
        Public quantity As Integer
        Public original_price As Double
        Public discounted_price As Double
        <JsonExtensionData> Public extra As IDictionary(Of String, JToken)
    End Class

    Friend Class StoreEscrow
        Public buyer_paid_shipping_fee As Double
        Public coins As Double
        Public shopee_discount As Double
        Public shopee_shipping_rebate As Double
        Public voucher_from_seller As Double
        Public voucher_from_shopee As Double
        <JsonExtensionData> Public extra As IDictionary(Of String, JToken)
    End Class

    ''' <summary>auth.json: the tokens the "server" currently accepts for the shop.</summary>
    Friend Class StoreAuth
        Public access_token As String
        Public refresh_token As String
        Public expire_time As Long
        <JsonExtensionData> Public extra As IDictionary(Of String, JToken)
    End Class

    ''' <summary>The store: &lt;DataFolder&gt;/shopee/&lt;shop_id&gt;/{items,orders,auth}.json.</summary>
    Friend NotInheritable Class ShopStore

        ''' <summary>Held around every read-modify-write of a store file.</summary>
        Friend Shared ReadOnly Gate As New Object

        Private Shared ReadOnly Utf8 As New UTF8Encoding(False)

        ''' <summary>[StandIn] DataFolder from SeltaLor.ini beside the program (default StandInData);
        ''' a relative path is taken from the program's folder.</summary>
        Friend Shared Function DataFolder() As String
            Dim baseDir As String = AppDomain.CurrentDomain.BaseDirectory
            Dim folder As String = "StandInData"
            Dim ini As String = Path.Combine(baseDir, "SeltaLor.ini")
            If File.Exists(ini) Then
                Dim section As String = ""
                For Each raw As String In File.ReadAllLines(ini)
                    Dim line As String = raw.Trim()
                    If line = "" OrElse line.StartsWith(";") OrElse line.StartsWith("#") Then Continue For
                    If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                        section = line.Substring(1, line.Length - 2).Trim()
                        Continue For
                    End If
                    Dim eq As Integer = line.IndexOf("="c)
                    If eq <= 0 Then Continue For
                    If String.Equals(section, "StandIn", StringComparison.OrdinalIgnoreCase) AndAlso
                       String.Equals(line.Substring(0, eq).Trim(), "DataFolder", StringComparison.OrdinalIgnoreCase) Then
                        Dim v As String = line.Substring(eq + 1).Trim().Trim(""""c)
                        If v <> "" Then folder = v
                    End If
                Next
            End If
            If Path.DirectorySeparatorChar = "/"c Then folder = folder.Replace("\"c, "/"c)
            If Not Path.IsPathRooted(folder) Then folder = Path.Combine(baseDir, folder)
            Return Path.GetFullPath(folder)
        End Function

        Friend Shared Function ShopFolder(shop_id As Long) As String
            Return Path.Combine(DataFolder(), "shopee", shop_id.ToString())
        End Function

        ''' <summary>A shop is known when its folder exists.</summary>
        Friend Shared Function ShopKnown(shop_id As Long) As Boolean
            Return shop_id > 0 AndAlso Directory.Exists(ShopFolder(shop_id))
        End Function

        Private Shared Function Read(Of T)(shop_id As Long, file As String) As T
            Dim p As String = Path.Combine(ShopFolder(shop_id), file)
            If Not IO.File.Exists(p) Then Return Nothing
            Return JsonConvert.DeserializeObject(Of T)(IO.File.ReadAllText(p, Utf8))
        End Function

        Private Shared Sub Write(shop_id As Long, file As String, value As Object)
            Dim p As String = Path.Combine(ShopFolder(shop_id), file)
            Dim tmp As String = p & ".tmp"
            IO.File.WriteAllText(tmp, JsonConvert.SerializeObject(value, Formatting.Indented), Utf8)
            If IO.File.Exists(p) Then IO.File.Delete(p)
            IO.File.Move(tmp, p)
        End Sub

        Friend Shared Function LoadItems(shop_id As Long) As List(Of StoreItem)
            Dim list As List(Of StoreItem) = If(Read(Of List(Of StoreItem))(shop_id, "items.json"), New List(Of StoreItem))
            list.RemoveAll(Function(x) x Is Nothing)
            Return list
        End Function

        Friend Shared Sub SaveItems(shop_id As Long, items As List(Of StoreItem))
            Write(shop_id, "items.json", items)
        End Sub

        Friend Shared Function LoadOrders(shop_id As Long) As List(Of StoreOrder)
            Dim list As List(Of StoreOrder) = If(Read(Of List(Of StoreOrder))(shop_id, "orders.json"), New List(Of StoreOrder))
            list.RemoveAll(Function(x) x Is Nothing OrElse x.order_sn Is Nothing)
            Return list
        End Function

        Friend Shared Function FindOrder(shop_id As Long, order_sn As String) As StoreOrder
            If order_sn Is Nothing Then Return Nothing
            Return LoadOrders(shop_id).FirstOrDefault(Function(o) o.order_sn = order_sn.Trim())
        End Function

        Friend Shared Function LoadAuth(shop_id As Long) As StoreAuth
            Return Read(Of StoreAuth)(shop_id, "auth.json")
        End Function

        Friend Shared Sub SaveAuth(shop_id As Long, auth As StoreAuth)
            Write(shop_id, "auth.json", auth)
        End Sub

        Friend Shared Function UnixNow() As Long
            Return DateTimeOffset.UtcNow.ToUnixTimeSeconds()
        End Function

        ''' <summary>A Date without a kind is the machine's local time, as the program's dates are.</summary>
        Friend Shared Function ToUnix(d As Date) As Long
            If d.Kind = DateTimeKind.Unspecified Then d = DateTime.SpecifyKind(d, DateTimeKind.Local)
            Return New DateTimeOffset(d).ToUnixTimeSeconds()
        End Function

        ''' <summary>A new random token, 32 hex digits like Shopee's.</summary>
        Friend Shared Function NewToken() As String
            Dim b(15) As Byte
            Using rng As Security.Cryptography.RandomNumberGenerator = Security.Cryptography.RandomNumberGenerator.Create()
                rng.GetBytes(b)
            End Using
            Return BitConverter.ToString(b).Replace("-", "").ToLowerInvariant()
        End Function

        Friend Shared Function S(value As String) As String
            Return If(value, "")
        End Function
    End Class

End Namespace
