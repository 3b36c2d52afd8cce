Partial Public Class frmCustOrderInput
    Inherits System.Windows.Forms.Form

#Region "內建格式"
    '各平台匯出 EXCEL 的欄位位置，由 set_欄位定義 依轉入類型呼叫；先 setCol_初始化 清掉上一個平台的欄位。
    'sAName、sBName、sCName、XXName 為標題列的文字，讀取前與 EXCEL 標題比對。

    '雅虎購物中心(超級商城)訂單匯出：一列一個商品，依訂購人、收件人合併訂單
    Private Sub setCol_雅虎超級商城()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        sA = "B" : sAName = "轉單日期"
        sB = "C" : sBName = "訂購人"
        sC = "D" : sCName = "訂購人手機"
        sD = "E" '訂購人電話
        sE = "F" '收件人
        sF = "G" '收件人手機
        sG = "H" '收件人電話
        sH = "I" '郵遞區號
        sI = "J" '收件地址
        aO = "K" '商品編號
        bO = "L" '店家商品料號
        sO = "M" '商品名稱
        Y1 = "N" '規格
        sP = "O" '數量
        sQ = "P" '售價
        sL = "Q" '運費
        sU = "R" '配送方式
        sX = "S" '付款方式
        sV = "T" '統一編號
        sW = "U" '發票抬頭
        sN = "V" '訂單備註
        aZ = "W" '出貨單號
    End Sub

    '雅虎拍賣訂單匯出：一列一個商品，單價為商品單價
    Private Sub setCol_雅虎拍賣()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        sA = "B" : sAName = "結帳時間"
        G1 = "C" : G1Name = "【買家帳號】" '買家帳號
        sB = "D" : sBName = "買家姓名"
        sC = "E" : sCName = "買家手機"
        sE = "F" '收件人姓名
        sF = "G" '收件人手機
        sH = "H" '郵遞區號
        sI = "I" '收件地址
        sU = "J" '取貨方式
        sX = "K" '付款方式
        aO = "L" '商品編號
        sO = "M" '商品名稱
        Y1 = "N" '商品規格
        bO = "O" '自訂商品編號
        sP = "P" '數量
        sQ = "Q" '單價
        sL = "R" '運費
        cZ = "S" '訂單金額
        sN = "T" '買家備註
    End Sub

    '露天拍賣訂單匯出：一列一個商品，訂單編號相同為同一訂單，小計為該商品金額，總金額用來算折扣
    Private Sub setCol_露天()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        sA = "B" : sAName = "結帳時間"
        G1 = "C" : G1Name = "【買家帳號】" '買家帳號
        sB = "D" : sBName = "買家姓名"
        sC = "E" : sCName = "買家手機"
        sE = "F" '收件人
        sF = "G" '收件人手機
        sH = "H" '郵遞區號
        sI = "I" '收件地址
        sU = "J" '運送方式
        sX = "K" '付款方式
        aO = "L" '商品編號
        sO = "M" '商品名稱
        Y1 = "N" '規格
        bO = "O" '賣家自用料號
        sP = "P" '數量
        sQ = "Q" '小計
        sL = "R" '運費
        cZ = "S" '總金額
        aZ = "T" '物流編號
        sN = "U" '買家備註
    End Sub

    '蝦皮購物(舊版)訂單匯出：一列一個商品，依收件人合併訂單
    Private Sub setCol_蝦皮()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        sA = "C" : sAName = "訂單成立時間"
        G1 = "D" : G1Name = "【買家帳號】" '買家帳號
        sE = "E" '收件者姓名
        sF = "F" '電話號碼
        sH = "G" '郵遞區號
        sI = "H" '收件地址
        sU = "I" '寄送方式
        sX = "J" '付款方式
        sO = "K" '商品名稱
        Y1 = "L" '商品選項名稱
        bO = "M" '商品選項貨號
        sP = "N" '數量
        sQ = "O" '商品價格
        sL = "P" '買家支付的運費
        cZ = "Q" '訂單總金額
        aZ = "R" '包裹查詢號碼
        sN = "S" '買家備註
        cN = "T" '備註
    End Sub

    '蝦皮購物(2021/04/14 起)訂單匯出：一列一個商品，訂單編號相同為同一訂單；有活動價格時用活動價格
    Private Sub setCol_蝦皮_20210414()
        Call setCol_初始化()
        Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        G1 = "E" : G1Name = "【買家帳號】" '買家帳號
        sA = "F" : sAName = "訂單成立日期"
        sL = "H" '買家支付運費
        cZ = "K" '訂單總金額
        aM = "L" '賣場優惠券
        pM = "M" '蝦幣折抵
        qM = "N" '蝦皮優惠券
        pZ = "O" '買家總支付金額
        sO = "P" '商品名稱
        Y1 = "Q" '商品選項名稱
        sQ = "R" '商品原價
        aQ = "S" '商品活動價格
        sP = "T" '數量
        aO = "U" '主商品貨號
        bO = "V" '商品選項貨號
        sU = "W" '寄送方式
        sX = "Y" '付款方式
        sZ = "Z" '最晚出貨日期
        aZ = "AA" '包裹查詢號碼
        sE = "AB" '收件者姓名
        sF = "AC" '電話號碼
        sH = "AE" '郵遞區號
        sI = "AF" '收件地址
        sN = "AG" '買家備註
        cN = "AH" '備註
    End Sub

    '蝦皮24h(超商寄件)訂單匯出：一列一個商品，金額為該商品金額
    Private Sub setCol_蝦皮_24h()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        sA = "B" : sAName = "訂單成立日期"
        sE = "C" '收件人
        sF = "D" '收件人電話
        sI = "E" '取件門市
        sO = "F" '商品名稱
        Y1 = "G" '商品選項
        bO = "H" '商品貨號
        sP = "I" '數量
        sQ = "J" '金額
        sL = "K" '運費
        cZ = "L" '訂單金額
        sX = "M" '付款方式
        sU = "N" '寄送方式
        aZ = "O" '包裹查詢號碼
        sN = "P" '買家備註
    End Sub

    'momo購物網訂單匯出：一列一個商品，訂單編號「-」前相同為同一訂單
    Private Sub setCol_MOMO()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        sA = "B" : sAName = "轉單日"
        sZ = "C" '預計出貨日
        sE = "D" '收件人姓名
        sF = "E" '收件人電話
        sI = "F" '收件人地址
        aO = "G" '品號
        bO = "H" '商品原廠編號
        sO = "I" '品名
        Y1 = "J" '單品詳細
        sP = "K" '數量
        sQ = "L" '售價(含稅)
        sU = "M" '配送方式
        aZ = "N" '物流單號
        sN = "O" '訂單備註
    End Sub

    'momo超商取貨：程式看不出此平台的欄位，與 setCol_MOMO 同欄位
    Private Sub setCol_MOMO超商()
        Call setCol_MOMO()
    End Sub

    'momo購物超取：程式看不出此平台的欄位，與 setCol_MOMO 同欄位
    Private Sub setCol_momo購物超取()
        Call setCol_MOMO()
    End Sub

    'momo購物訂單明細表：程式看不出此平台的欄位，與 setCol_MOMO 同欄位
    Private Sub setCol_momo購物訂單明細表()
        Call setCol_MOMO()
    End Sub

    '買動漫訂單匯出：第一列為報表名稱，第二列為標題；訂單編號有值時開始新訂單
    Private Sub setCol_買動畫()
        Call setCol_初始化()
        sA = "A" : sAName = "訂購日期"
        bZ = "B" : Z1 = "B" : Z1Name = "【訂單編號】" '訂單編號
        G1 = "C" : G1Name = "【買家帳號】" '買家帳號
        sB = "D" : sBName = "訂購人"
        sC = "E" : sCName = "訂購人手機"
        sE = "F" '收件人
        sF = "G" '收件人手機
        sH = "H" '郵遞區號
        sI = "I" '收件地址
        sU = "J" '配送方式
        sX = "K" '付款方式
        aO = "L" '商品編號
        bO = "M" '賣家商品編號
        sO = "N" '商品名稱
        Y1 = "O" '規格
        sP = "P" '數量
        sQ = "Q" '單價
        sL = "R" '運費
        cZ = "S" '訂單金額
        aZ = "T" '貨運單號
        sN = "U" '買家備註
    End Sub

    'PChome商店街訂單匯出：一列一個商品，依訂購人、收件人合併訂單
    Private Sub setCol_pchome商店街()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        sA = "B" : sAName = "訂購日期"
        sB = "C" : sBName = "訂購人"
        sC = "D" : sCName = "訂購人手機"
        sE = "E" '收件人
        sF = "F" '收件人手機
        sG = "G" '收件人電話
        sH = "H" '郵遞區號
        sI = "I" '收件地址
        aO = "J" '商品編號
        sO = "K" '商品名稱
        Y1 = "L" '規格
        sP = "M" '數量
        sQ = "N" '單價
        sL = "O" '運費
        sX = "P" '付款方式
        sU = "Q" '配送方式
        cZ = "R" '訂單金額
        sN = "S" '訂單備註
    End Sub

    'citiesocial：程式看不出此平台的欄位，與 setCol_雅虎拍賣 同欄位
    Private Sub setCol_citysocial()
        Call setCol_雅虎拍賣()
    End Sub

    '博客來：程式看不出此平台的欄位，與 setCol_pchome商店街 同欄位
    Private Sub setCol_books()
        Call setCol_pchome商店街()
    End Sub

    '淘寶訂單匯出：一列一筆，數量一律為 1，金額含 NT$
    Private Sub setCol_Taobao()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        G1 = "B" : G1Name = "【買家帳號】" '買家會員名
        sA = "C" : sAName = "訂單創建時間"
        sE = "D" '收貨人姓名
        sF = "E" '聯繫手機
        sG = "F" '聯繫電話
        sI = "G" '收貨地址
        sU = "H" '運送方式
        sO = "I" '寶貝標題
        Y1 = "J" '寶貝屬性
        bO = "K" '商家編碼
        sQ = "L" '買家實際支付金額
        aZ = "M" '物流單號
        sN = "N" '訂單備註
    End Sub

    'Pinkoi訂單匯出(csv)：一列一個商品，訂單編號相同為同一訂單；訂購人空白時用收件人
    Private Sub setCol_pinkoi()
        Call setCol_初始化()
        Z1 = "A" : Z1Name = "【訂單編號】" : bZ = "A" '訂單編號
        sA = "B" : sAName = "訂單日期"
        sB = "C" : sBName = "訂購人"
        sC = "D" : sCName = "訂購人電話"
        sE = "E" '收件人
        sF = "F" '收件人電話
        sH = "G" '郵遞區號
        sI = "H" '收件地址
        sO = "I" '商品名稱
        Y1 = "J" '商品選項
        aO = "K" '商品編號
        bO = "L" '商品貨號
        sP = "M" '數量
        sQ = "N" '單價
        sL = "O" '運費
        sX = "P" '付款方式
        sU = "Q" '運送方式
        cZ = "R" '訂單總金額
        sN = "S" '買家留言
        sY = "T" 'Email
    End Sub

    'SHOPLINE訂單匯出(csv)：一列一個商品，商品小計為該商品金額，商品貨號去掉雙引號
    Private Sub setCol_SHOPLINE()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單號碼
        sA = "B" : sAName = "訂單日期"
        sB = "D" : sBName = "顧客"
        sY = "E" '電郵
        sC = "F" : sCName = "電話號碼"
        sE = "G" '收件人
        sF = "H" '收件人電話號碼
        sH = "I" '郵政編號
        aI = "J" '城市
        bI = "K" '地區
        sI = "L" '地址
        sU = "M" '送貨方式
        sX = "N" '付款方式
        aO = "O" '商品貨號
        sO = "P" '商品名稱
        Y1 = "Q" '選項
        sP = "R" '數量
        sQ = "S" '商品小計
        sL = "T" '運費
        aM = "U" '優惠折扣
        cZ = "V" '訂單合計
        sN = "W" '訂單備註
    End Sub

    'udesign：程式看不出此平台的欄位，與 setCol_pchome商店街 同欄位
    Private Sub setCol_udesign()
        Call setCol_pchome商店街()
    End Sub

    '尚青購：程式看不出此平台的欄位，與 setCol_1Shop 同欄位
    Private Sub setCol_尚青購()
        Call setCol_1Shop()
    End Sub

    '樂天市場訂單匯出：一列一個商品，依訂購人、收件人合併訂單，金額為該商品金額
    Private Sub setCol_樂天()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        sA = "B" : sAName = "訂購日期"
        sB = "C" : sBName = "訂購人"
        sC = "D" : sCName = "訂購人電話"
        sE = "E" '收件人
        sF = "F" '收件人電話
        sH = "G" '郵遞區號
        sI = "H" '收件地址
        aO = "I" '商品管理編號
        sO = "J" '商品名稱
        Y1 = "K" '規格
        sP = "L" '數量
        sQ = "M" '金額
        sL = "N" '運費
        sU = "O" '配送方式
        sX = "P" '付款方式
        cZ = "Q" '訂單金額
        sN = "R" '備註
    End Sub

    'friDay購物訂單匯出：數量在「規格(數量)」的括號內，金額在「(」之前
    Private Sub setCol_Friday()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        sA = "B" : sAName = "訂購日期"
        sE = "C" '收件人
        sF = "D" '收件人手機
        sG = "E" '收件人電話
        sH = "F" '郵遞區號
        sI = "G" '收件地址
        aO = "H" '商品編號
        sO = "I" '商品名稱
        sQ = "J" '規格(數量)
        sP = "K" '金額(含稅)
        sL = "L" '運費
        sU = "M" '配送方式
        cZ = "N" '訂單金額
        sN = "O" '備註
    End Sub

    'friDay購物宅配訂單匯出：一列一個商品，訂單編號相同為同一訂單
    Private Sub setCol_Friday宅配()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        sA = "B" : sAName = "訂購日期"
        sE = "C" '收件人
        sF = "D" '收件人手機
        sG = "E" '收件人電話
        sH = "F" '郵遞區號
        sI = "G" '收件地址
        aO = "H" '商品編號
        sO = "I" '商品名稱
        Y1 = "J" '規格
        sP = "K" '數量
        sQ = "L" '售價
        sL = "M" '運費
        sU = "N" '配送方式
        cZ = "O" '訂單金額
        sN = "P" '備註
    End Sub

    'PChome 24h(PCStation)訂單匯出：第二列為標題，訂單狀態為「取消」的列不匯入
    Private Sub setCol_PCStation()
        Call setCol_初始化()
        sA = "A" : sAName = "訂單日期"
        Z1 = "B" : Z1Name = "【訂單編號】" '訂單編號
        XX = "C" : XXName = "訂單狀態" : XX判斷文字 = "取消"
        sE = "D" '收件人
        sF = "E" '收件人手機
        sG = "F" '收件人電話
        sH = "G" '郵遞區號
        sI = "H" '收件地址
        aO = "I" '商品編號
        sO = "J" '商品名稱
        Y1 = "K" '規格
        sP = "L" '數量
        sQ = "M" '金額
        sL = "N" '運費
        sU = "O" '配送方式
        sN = "P" '備註
    End Sub

    '松果購物(宅配)訂單匯出：訂單編號相同為同一訂單，售價帶 $
    Private Sub setCol_Pcone()
        Call setCol_初始化()
        sA = "A" : sAName = "訂單日期"
        sB = "B" : sBName = "訂購人"
        sC = "C" : sCName = "訂購人手機"
        sE = "D" '收件人
        sF = "E" '收件人手機
        sH = "F" '郵遞區號
        sI = "G" '收件地址
        Z1 = "H" : Z1Name = "【訂單編號】" : bZ = "H" '訂單編號
        sO = "I" '商品名稱
        Y1 = "J" '規格
        bO = "K" '商品貨號
        sP = "L" '數量
        sQ = "M" '售價
        sL = "N" '運費
        cZ = "O" '訂單金額
        sU = "P" '配送方式
        sX = "Q" '付款方式
        aZ = "R" '物流單號
        sN = "S" '備註
        G1Name = "" '不帶買家帳號
    End Sub

    '松果購物(超商)訂單匯出：訂單編號在第二欄，取貨人、取貨門市
    Private Sub setCol_Pcone_超商()
        Call setCol_初始化()
        sA = "A" : sAName = "訂單日期"
        Z1 = "B" : Z1Name = "【訂單編號】" : bZ = "B" '訂單編號
        sB = "C" : sBName = "訂購人"
        sC = "D" : sCName = "訂購人手機"
        sE = "E" '取貨人
        sF = "F" '取貨人手機
        sI = "G" '取貨門市
        sO = "H" '商品名稱
        Y1 = "I" '規格
        bO = "J" '商品貨號
        sP = "K" '數量
        sQ = "L" '售價
        sL = "M" '運費
        cZ = "N" '訂單金額
        sU = "O" '配送方式
        sX = "P" '付款方式
        aZ = "Q" '物流單號
        sN = "R" '備註
        G1Name = "" '不帶買家帳號
    End Sub

    '特力屋：程式看不出此平台的欄位，與 setCol_樂天 同欄位
    Private Sub setCol_Trplus()
        Call setCol_樂天()
    End Sub

    '瘋狂賣客訂單匯出：第二列為標題，最後一列「訂單總數」結束；選項編號有值時用選項編號
    Private Sub setCol_Crazymike()
        Call setCol_初始化()
        sA = "A" : sAName = "訂單日期"
        bZ = "B" : Z1 = "B" : Z1Name = "【訂單編號】" '訂單編號
        sE = "C" '收件人
        sF = "D" '收件人手機
        sH = "E" '郵遞區號
        sI = "F" '收件地址
        aO = "G" '商品編號
        bO = "H" '選項編號
        sO = "I" '商品名稱
        Y1 = "J" '選項
        sP = "K" : aQ = "K" '數量
        sQ = "L" '小計
        sL = "M" '運費
        sU = "N" '配送方式
        sN = "O" '備註
    End Sub

    '樂樂購訂單匯出：一列一個商品
    Private Sub setCol_lolo()
        Call setCol_初始化()
        Z1 = "A" : Z1Name = "【訂單編號】" : bZ = "A" '訂單編號
        sA = "B" : sAName = "訂購時間"
        sB = "C" : sBName = "訂購人"
        sC = "D" : sCName = "訂購人手機"
        sE = "E" '收件人
        sF = "F" '收件人手機
        sH = "G" '郵遞區號
        sI = "H" '收件地址
        sO = "I" '商品名稱
        Y1 = "J" '規格
        bO = "K" '商品貨號
        sP = "L" '數量
        sQ = "M" '單價
        sL = "N" '運費
        sU = "O" '配送方式
        sX = "P" '付款方式
        cZ = "Q" '訂單金額
        sN = "R" '備註
    End Sub

    '樂樂購(新版)：程式看不出此平台的欄位，與 setCol_lolo 同欄位
    Private Sub setCol_loloNew()
        Call setCol_lolo()
    End Sub

    'WIX(舊版)：程式看不出此平台的欄位，與 setCol_WIXNew 同欄位
    Private Sub setCol_WIX()
        Call setCol_WIXNew()
    End Sub

    'WIX訂單匯出(csv)：一列一個商品，訂單編號相同為同一訂單，總計為該商品金額
    Private Sub setCol_WIXNew()
        Call setCol_初始化()
        Z1 = "A" : Z1Name = "【訂單編號】" : bZ = "A" '訂單編號
        sA = "B" : sAName = "建立日期"
        sB = "D" : sBName = "帳單客戶"
        sC = "E" : sCName = "帳單電話"
        sE = "F" '收件人
        sF = "G" '收件電話
        aI = "H" '縣市
        sH = "I" '郵遞區號
        sI = "J" '地址
        sU = "K" '運送方式
        sX = "L" '付款方式
        sO = "M" '品項
        Y1 = "N" '規格
        bO = "O" 'SKU
        sP = "P" '數量
        sQ = "Q" '總計
        sL = "R" '運費
        aM = "S" '折扣
        cZ = "T" '訂單總計
        sN = "U" '訂單備註
        sY = "V" 'Email
    End Sub

    '東森購物：程式看不出此平台的欄位，與 setCol_樂天 同欄位
    Private Sub setCol_東森()
        Call setCol_樂天()
    End Sub

    '7-11賣貨便訂單匯出：前兩列為說明，第三列為標題；訂單編號相同為同一訂單
    Private Sub setCol_711_賣貨便()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        sA = "B" : sAName = "訂單成立時間"
        sB = "C" : sBName = "買家姓名"
        sC = "D" : sCName = "買家手機"
        sE = "E" '取件人姓名
        sF = "F" '取件人手機
        sI = "G" '取件門市
        sU = "H" '配送方式
        sX = "I" '付款方式
        sO = "J" '商品名稱
        Y1 = "K" '規格
        sP = "L" '數量
        sQ = "M" '金額
        sL = "N" '運費
        cZ = "O" '訂單金額
        aZ = "P" '配送編號
        sN = "Q" '買家備註
    End Sub

    'PChome寄倉：程式看不出此平台的欄位，與 setCol_樂天 同欄位
    Private Sub setCol_Pchome_寄倉()
        Call setCol_樂天()
    End Sub

    'meepShop訂單匯出：一列一個商品，訂單編號相同為同一訂單，訂單總金額用來算折扣
    Private Sub setCol_meetshop()
        Call setCol_初始化()
        Z1 = "A" : Z1Name = "【訂單編號】" : bZ = "A" '訂單編號
        sA = "B" : sAName = "訂單日期"
        sB = "C" : sBName = "訂購人"
        sC = "D" : sCName = "訂購人手機"
        sE = "E" '收件人
        sF = "F" '收件人手機
        sH = "G" '郵遞區號
        sI = "H" '收件地址
        sU = "I" '配送方式
        sX = "J" '付款方式
        sO = "K" '商品名稱
        Y1 = "L" '規格
        bO = "M" '商品編號
        sP = "N" '數量
        sQ = "O" '小計
        sL = "P" '運費
        cZ = "Q" '訂單總金額
        sN = "R" '備註
        sY = "S" 'Email
    End Sub

    'SuperLiHi：程式看不出此平台的欄位，與 setCol_meetshop 同欄位
    Private Sub setCol_superlihi()
        Call setCol_meetshop()
    End Sub

    '就醬播訂單匯出：只有購買人(收件人同購買人)，訂購日期為 yyyyMMdd
    Private Sub setCol_就醬播加1()
        Call setCol_初始化()
        Z1 = "A" : Z1Name = "【訂單編號】" : bZ = "A" '訂單編號
        sA = "B" : sAName = "訂購日期"
        sB = "C" : sBName = "購買人"
        sC = "D" : sCName = "購買人手機"
        sH = "E" '郵遞區號
        sI = "F" '地址
        sO = "G" '商品名稱
        Y1 = "H" '規格
        sP = "I" '數量
        sQ = "J" '金額
        sL = "K" '運費
        sU = "L" '配送方式
        sX = "M" '付款方式
        sN = "N" '備註
    End Sub

    '91APP訂單匯出：一列一個商品，訂單編號相同為同一訂單；折扣、折價券為該商品分攤
    Private Sub setCol_91App()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        sA = "B" : sAName = "訂購時間"
        sB = "C" : sBName = "訂購人"
        sC = "D" : sCName = "訂購人手機"
        sE = "E" '收件人
        sF = "F" '收件人手機
        sH = "G" '郵遞區號
        sI = "H" '收件地址
        sU = "I" '配送方式
        sX = "J" '付款方式
        bO = "K" '商品料號
        sO = "L" '商品名稱
        Y1 = "M" '規格
        sP = "N" '數量
        sQ = "O" '售價
        aM = "P" '折扣
        sM = "Q" '折價券
        sL = "R" '運費
        cZ = "S" '訂單金額
        sN = "T" '備註
    End Sub

    'EasyStore訂單匯出：一列一個商品，訂單編號有值時開始新訂單；姓、名分兩欄
    Private Sub setCol_EasyStore()
        Call setCol_初始化()
        sA = "A" : sAName = "訂單日期"
        bZ = "B" : Z1 = "B" : Z1Name = "【訂單編號】" '訂單編號
        bB = "C" '訂購人姓
        sB = "D" : sBName = "訂購人名"
        sC = "E" : sCName = "訂購人電話"
        eE = "F" '收件人姓
        sE = "G" '收件人名
        sF = "H" '收件人電話
        sH = "I" '郵遞區號
        aI = "J" '縣市
        bI = "K" '鄉鎮區
        sI = "L" '地址
        sU = "M" '運送方式
        sX = "N" '付款方式
        aO = "O" '品牌
        sO = "P" '商品名稱
        bO = "Q" '型號
        Y1 = "R" '規格
        sP = "S" '數量
        sQ = "T" '單價
        tQ = "U" '小計
        sL = "V" '運費
        cZ = "W" '訂單總額
        sY = "X" '電子郵件
        sN = "Y" '訂單備註
        G1Name = "" '不帶買家帳號
    End Sub

    '愛+1：程式看不出此平台的欄位，與 setCol_pchome商店街 同欄位
    Private Sub setCol_愛加1()
        Call setCol_pchome商店街()
    End Sub

    '1Shop一頁商店訂單匯出：一列一個商品，訂單編號相同為同一訂單，小計為該商品金額
    Private Sub setCol_1Shop()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        sA = "B" : sAName = "訂單時間"
        sB = "C" : sBName = "訂購人姓名"
        sC = "D" : sCName = "訂購人手機"
        sY = "E" '訂購人Email
        sE = "F" '收件人姓名
        sF = "G" '收件人手機
        sH = "H" '郵遞區號
        sI = "I" '地址
        sU = "J" '配送方式
        sX = "K" '付款方式
        sO = "L" '商品名稱
        Y1 = "M" '規格
        bO = "N" '商品貨號
        sP = "O" '數量
        sQ = "P" '小計
        sL = "Q" '運費
        cZ = "R" '訂單金額
        sN = "S" '備註
        aZ = "T" '物流單號
    End Sub

    'LINE購物訂單匯出：一列一個商品，訂單編號相同為同一訂單；折扣從售價扣除
    Private Sub setCol_Line購物()
        Call setCol_初始化()
        bZ = "A" : Z1 = "A" : Z1Name = "【訂單編號】" '訂單編號
        sA = "B" : sAName = "訂單日期"
        sB = "C" : sBName = "訂購人"
        sC = "D" : sCName = "訂購人手機"
        sE = "E" '收件人
        sF = "F" '收件人手機
        sH = "G" '郵遞區號
        sI = "H" '收件地址
        sU = "I" '配送方式
        sX = "J" '付款方式
        bO = "K" '商品編號
        sO = "L" '商品名稱
        Y1 = "M" '規格
        sP = "N" '數量
        sQ = "O" '售價
        xM = "P" '折扣
        sL = "Q" '運費
        cZ = "R" '訂單金額
        sN = "S" '備註
    End Sub

    'JooShop：程式看不出此平台的欄位，與 setCol_1Shop 同欄位
    Private Sub setCol_JooShop()
        Call setCol_1Shop()
    End Sub

    '購麻吉：程式看不出此平台的欄位，與 setCol_pchome商店街 同欄位
    Private Sub setCol_購麻吉()
        Call setCol_pchome商店街()
    End Sub

    'LiteShop：程式看不出此平台的欄位，與 setCol_pchome商店街 同欄位
    Private Sub setCol_LiteShop()
        Call setCol_pchome商店街()
    End Sub

    'iOpenMall：程式看不出此平台的欄位，與 setCol_1Shop 同欄位
    Private Sub setCol_iOpenMall()
        Call setCol_1Shop()
    End Sub

    '小樹購：程式看不出此平台的欄位，與 setCol_Friday宅配 同欄位
    Private Sub setCol_小樹購()
        Call setCol_Friday宅配()
    End Sub

    'WACA：程式看不出此平台的欄位，與 setCol_Friday宅配 同欄位
    Private Sub setCol_WACA()
        Call setCol_Friday宅配()
    End Sub

    'SHOP2000：程式看不出此平台的欄位，與 setCol_1Shop 同欄位
    Private Sub setCol_SHOP2000()
        Call setCol_1Shop()
    End Sub

    'Mo店+宅配：程式看不出此平台的欄位，與 setCol_MOMO 同欄位
    Private Sub setCol_Mo店plus宅配()
        Call setCol_MOMO()
    End Sub

    'Mo店+超商：程式看不出此平台的欄位，與 setCol_MOMO 同欄位
    Private Sub setCol_Mo店plus超商()
        Call setCol_MOMO()
    End Sub

    'Mo店+宅配(非整合)：程式看不出此平台的欄位，與 setCol_MOMO 同欄位
    Private Sub setCol_Mo店plus宅配非整合()
        Call setCol_MOMO()
    End Sub

    'i開店：程式看不出此平台的欄位，與 setCol_pchome商店街 同欄位
    Private Sub setCol_i開店()
        Call setCol_pchome商店街()
    End Sub

    '蝦皮24h(非寄倉)：程式看不出此平台的欄位，與 setCol_蝦皮_24h 同欄位
    Private Sub setCol_shopee24h非寄倉()
        Call setCol_蝦皮_24h()
    End Sub

    '天天樂活：程式看不出此平台的欄位，與 setCol_711_賣貨便 同欄位
    Private Sub setCol_天天樂活()
        Call setCol_711_賣貨便()
    End Sub

    'Showmore：程式看不出此平台的欄位，與 setCol_pchome商店街 同欄位
    Private Sub setCol_ShowMore()
        Call setCol_pchome商店街()
    End Sub

    'Pinkoi(FR)：程式看不出此平台的欄位，與 setCol_pinkoi 同欄位
    Private Sub setCol_pinkoiFR()
        Call setCol_pinkoi()
    End Sub

#End Region

#Region "自訂格式"
    '使用者在【自訂欄位順序】(frmCustOrderSet)設定的欄位：TBA129 A01 轉入類型、A02 欄位代碼、C02 欄位名稱、C03 Excel欄位、C01 必須有資料。
    '讀不到設定或必須有資料的欄位沒有 Excel欄位時傳回 False，refMsg 為要顯示的訊息。
    Private Function pri_setCol_自訂(ByVal by轉入類型 As String, ByRef refMsg As String) As Boolean
        Dim dt As New DataTable
        Dim strSQL As String
        Dim strCol As String
        Dim strName As String
        Dim strNeed As String = ""

        Call setCol_初始化()
        refMsg = ""
        strSQL = "select A02,C01,C02,rtrim(C03) as C03 from TBA129 where A01=@A01 order by C04"
        If Fun_GetData(AdoConn1, strSQL, dt, False, New Object() {Trim(by轉入類型)}) = False Then
            refMsg = "尚未設定自訂格式，請先按【自訂欄位順序】設定Excel欄位"
            Return False
        End If

        For Each dr As DataRow In dt.Rows
            strCol = Trim(dr("C03") & "").ToUpper
            strName = Trim(dr("C02") & "")
            If strCol = "" Then
                '必須有資料的欄位沒有設定
                If Trim(dr("C01") & "") = "Y" Then
                    strNeed = strNeed & strName & " 所對應的Excel欄位需填入資料" & vbCrLf
                End If
                Continue For
            End If
            Select Case Trim(dr("A02") & "")
                Case "MaxColMsgErr" : MaxColMsgErr = strCol
                Case "sA" : sA = strCol
                Case "sAt" : sAt = strCol
                Case "aB" : aB = strCol
                Case "bB" : bB = strCol
                Case "sB" : sB = strCol
                Case "sC" : sC = strCol
                Case "sD" : sD = strCol
                Case "eE" : eE = strCol
                Case "sE" : sE = strCol
                Case "sF" : sF = strCol
                Case "sG" : sG = strCol
                Case "sH" : sH = strCol
                Case "aI" : aI = strCol
                Case "bI" : bI = strCol
                Case "sI" : sI = strCol
                Case "sJ" : sJ = strCol
                Case "sK" : sK = strCol
                Case "sL" : sL = strCol
                Case "aL" : aL = strCol
                Case "aM" : aM = strCol
                Case "bM" : bM = strCol
                Case "sM" : sM = strCol
                Case "tM" : tM = strCol
                Case "xM" : xM = strCol
                Case "pM" : pM = strCol
                Case "qM" : qM = strCol
                Case "aN" : aN = strCol
                Case "bN" : bN = strCol
                Case "sN" : sN = strCol
                Case "cN" : cN = strCol
                Case "dN" : dN = strCol
                Case "aO" : aO = strCol
                Case "bO" : bO = strCol
                Case "sO" : sO = strCol
                Case "gO" : gO = strCol
                Case "lO" : lO = strCol
                Case "sP" : sP = strCol
                Case "aQ" : aQ = strCol
                Case "sQ" : sQ = strCol
                Case "tQ" : tQ = strCol
                Case "sR" : sR = strCol
                Case "sS" : sS = strCol
                Case "sT" : sT = strCol
                Case "sU" : sU = strCol
                Case "aU" : aU = strCol
                Case "sV" : sV = strCol
                Case "sW" : sW = strCol
                Case "sX" : sX = strCol
                Case "sY" : sY = strCol
                Case "sZ" : sZ = strCol
                Case "aZ" : aZ = strCol
                Case "bZ" : bZ = strCol
                Case "cZ" : cZ = strCol
                Case "dZ" : dZ = strCol
                Case "pZ" : pZ = strCol
                Case "G3" : G3 = strCol
                Case "Y1" : Y1 = strCol
                Case "Y2" : Y2 = strCol
                Case "Y3" : Y3 = strCol
                '備註、買家帳號欄位以【欄位名稱】當說明
                Case "G1" : G1 = strCol : G1Name = "【" & strName & "】"
                Case "G2" : G2 = strCol : G2Name = "【" & strName & "】"
                Case "Z1" : Z1 = strCol : Z1Name = "【" & strName & "】"
                Case "Z2" : Z2 = strCol : Z2Name = "【" & strName & "】"
                Case "Z3" : Z3 = strCol : Z3Name = "【" & strName & "】"
            End Select
        Next

        If strNeed <> "" Then
            refMsg = "自訂格式尚未設定完整，請先按【自訂欄位順序】設定：" & vbCrLf2 & strNeed
            Return False
        End If
        Return True
    End Function

    Private Function setCol_雅虎超級商城2(ByRef refMsg As String) As Boolean
        Return pri_setCol_自訂("mallyahoo", refMsg)
    End Function

    Private Function setCol_露天_自訂(ByRef refMsg As String) As Boolean
        Return pri_setCol_自訂("ruten", refMsg)
    End Function

    Private Function setCol_蝦皮_自訂(ByRef refMsg As String) As Boolean
        Return pri_setCol_自訂("shopee_", refMsg)
    End Function

    Private Function setCol_MOMO_自訂(ByRef refMsg As String) As Boolean
        Return pri_setCol_自訂("momoshop", refMsg)
    End Function

    Private Function setCol_買動畫_自訂(ByRef refMsg As String) As Boolean
        Return pri_setCol_自訂("myacg", refMsg)
    End Function

    Private Function setCol_pinkoi_自訂(ByRef refMsg As String) As Boolean
        Return pri_setCol_自訂("pinkoi", refMsg)
    End Function

    Private Function setCol_SHOPLINE2(ByRef refMsg As String) As Boolean
        Return pri_setCol_自訂("shopline", refMsg)
    End Function

    Private Function setCol_尚青購_自訂(ByRef refMsg As String) As Boolean
        Return pri_setCol_自訂("market", refMsg)
    End Function

    Private Function setCol_樂天_自訂(ByRef refMsg As String) As Boolean
        Return pri_setCol_自訂("lotte", refMsg)
    End Function

    Private Function setCol_WIXNew_自訂(ByRef refMsg As String) As Boolean
        Return pri_setCol_自訂("WIXNew", refMsg)
    End Function

    Private Function setCol_meetshop_自訂(ByRef refMsg As String) As Boolean
        Return pri_setCol_自訂("meetshop", refMsg)
    End Function

    Private Function setCol_91App_自訂(ByRef refMsg As String) As Boolean
        Return pri_setCol_自訂("91App", refMsg)
    End Function
#End Region

End Class
