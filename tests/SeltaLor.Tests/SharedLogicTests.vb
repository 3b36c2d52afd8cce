Imports System.IO
Imports SeltaLor

''' <summary>
''' 共用模組的作業：顧客建立與更新(Fun_App2.AddCuID)、其他收入單(Fun_App7)、商品圖片上傳下載與比對(MBastIn)、
''' 欄位檢查(ChackFun)、簡體顯示(Fun_frmAuto.fw)。
''' </summary>
<Collection("StandIn")>
Public Class SharedLogicTests

    ''' <summary>
    ''' Every test in this class reads and writes through the single connection held in
    ''' Fun_Days.AdoConn1, so rows created earlier in a test are visible to the checks that follow
    ''' it.
    ''' </summary>
    Private Shared Function Db() As ClassDB
        Return Fun_Days.AdoConn1
    End Function

    <Fact>
    Public Sub 新顧客建立_再次匯入依電話找到並更新地址()
        ' AddCuID takes the buyer name, phone and address from this form's text boxes and writes
        ' the customer code it finds or creates back into TxtC04.
        Using f As New frmCustOrderInput
            f.TxtA01.Text = "T-ORDER-1"
            f.TxtC49.Text = "王小明"
            f.TxtC50.Text = "+886912345678"
            f.TxtC39.Text = "台北市中正區一號"
            Dim msg As String = ""
            Assert.True(Fun_App2.AddCuID("ruten", f, msg, Db, True, "", "", ""), msg)
            Dim id As String = f.TxtC04.Text
            Assert.NotEqual("", id)
            ' The assertion expects the phone to be stored in local form, with the international
            ' prefix replaced by a leading 0, and joins name, phone and address with "|" so one
            ' query checks all three.
            Assert.Equal("王小明|0912345678|台北市中正區一號",
                         Fun_Days.Fun_GetData(Db, "select C02+'|'+C08+'|'+C15 from TBA037 where A01=" & Fun_Days.SqlInsert(id)))

            ' Clearing the customer code forces the second call to look the customer up again. The
            ' count check below then shows that the phone match reused the existing row instead of
            ' inserting a second one, and that only the address was updated.
            f.TxtC04.Text = ""
            f.TxtC39.Text = "台北市大安區二號"
            Assert.True(Fun_App2.AddCuID("ruten", f, msg, Db, True, "", "", ""), msg)
            Assert.Equal(id, f.TxtC04.Text)
            Assert.Equal("1", Fun_Days.Fun_GetData(Db, "select count(*) from TBA037 where C02='王小明'"))
            Assert.Equal("台北市大安區二號", Fun_Days.Fun_GetData(Db, "select C15 from TBA037 where A01=" & Fun_Days.SqlInsert(id)))
        End Using
    End Sub

    <Fact>
    Public Sub 其他收入單建立明細加總後刪除()
        Dim no As String = ""
        Dim err As String = ""
        Assert.True(Fun_App7.fun_Other_商品出庫新增(Db, "OUT-1", "01", "2026/12/15", no, err), err)
        Dim a01 As String = Fun_Days.Fun_GetData(Db, "select A01 from TBB012 where C11='OUT-1'")
        ' The new document number begins with the fee date written as yyyyMMdd, and the same
        ' number is returned through the ByRef no argument.
        Assert.StartsWith("20261215", a01)
        Assert.Equal(a01, no)
        ' Two detail lines of 300 and 200 are added, and only the first passes True as the last
        ' argument. After summing, C17 is 500 (both lines) and C18 is 300, which matches just the
        ' line added with True.
        Fun_App7.sub_OtherInData(Db, a01, "2005", "訂金", "300", True)
        Fun_App7.sub_OtherInData(Db, a01, "2005", "訂金", "200")
        Fun_App7.sub_OtherMatherUpSum(Db, a01)
        Assert.Equal(500D, CDec(Fun_Days.Fun_GetData(Db, "select C17 from TBB012 where A01=" & Fun_Days.SqlInsert(a01))))
        Assert.Equal(300D, CDec(Fun_Days.Fun_GetData(Db, "select C18 from TBB012 where A01=" & Fun_Days.SqlInsert(a01))))

        ' The deletion finds the document by its C11 reference rather than by its number, and it
        ' must remove both the TBB012 header and its TBB013 detail rows.
        Assert.True(Fun_App7.fun_DelTBB012(Db, Fun_Days.PuTBB012領料, "OUT-1", Fun_Days.PubstrSalon, err), err)
        Assert.Equal("0", Fun_Days.Fun_GetData(Db, "select count(*) from TBB013 where A01=" & Fun_Days.SqlInsert(a01)))
        Assert.Equal("", Fun_Days.Fun_GetData(Db, "select A01 from TBB012 where C11='OUT-1'"))
    End Sub

    <Fact>
    Public Sub 其他收入單日期錯誤不建立()
        Dim no As String = "", err As String = ""
        ' A date whose month and day are not zero-padded is rejected with an error message, and no
        ' header row is written.
        Assert.False(Fun_App7.fun_Other_商品出庫新增(Db, "OUT-2", "01", "2026/1/5", no, err))
        Assert.Contains("費用日期錯誤", err)
        Assert.Equal("", Fun_Days.Fun_GetData(Db, "select A01 from TBB012 where C11='OUT-2'"))
    End Sub

    <Fact>
    Public Sub 商品圖片上傳後下載內容相同()
        Dim src As String = Path.GetTempFileName()
        ' Dim data(200000) declares 200001 bytes. Filling them with i Mod 251 gives non-uniform
        ' content, so a comparison that only checked the first few bytes would not be enough.
        Dim data(200000) As Byte
        For i As Integer = 0 To data.Length - 1
            data(i) = CByte(i Mod 251)
        Next
        File.WriteAllBytes(src, data)
        ' The download writes into the Image folder under the application start folder, so that
        ' folder has to exist first.
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Image"))
        MBastIn.fun_fileUp("Item", "ItemT0001", src, "")
        Assert.True(MBastIn.fun_fileDown("Item", "ItemT0001"))
        Dim down As String = Path.Combine(Application.StartupPath, "Image", "ItemT0001")
        Assert.True(MBastIn.fun_ImgCh(down, src))
        ' Changing one byte keeps the file the same size, so the False result shows that fun_ImgCh
        ' compares the file content and not only the length.
        data(5) = 0 : File.WriteAllBytes(src, data)
        Assert.False(MBastIn.fun_ImgCh(down, src))
    End Sub

    <Fact>
    Public Sub 欄位檢查訊息()
        ' ChackDay returns an empty string when the value passes and a message otherwise. An empty
        ' value fails only when the third argument marks the field as required.
        Assert.Equal("", ChackFun.ChackDay("2026/12/15", "日期", True))
        Assert.Contains("格式錯誤", ChackFun.ChackDay("2026/1/5", "日期", True))
        Assert.Contains("請輸入", ChackFun.ChackDay("", "日期", True))
        Assert.Equal("", ChackFun.ChackDay("", "日期", False))
        ' The text is longer than the maximum length of 4, so ChackData returns a length message.
        Assert.Contains("長度不可超過 4", ChackFun.ChackData("商品代", "代碼", 4, True))
        Assert.Contains("必須為數字", ChackFun.ChackNumeric("12a", "數量", 5, False))
        ' For a required numeric field, a value of 0 is treated as not entered.
        Assert.Contains("請輸入", ChackFun.ChackNumeric("0", "數量", 5, True))
    End Sub

    <Fact>
    Public Sub 系統參數為簡體時文字轉簡體()
        Dim old As String = Fun_Days.PuC153
        Try
            ' PuC153 is shared global state, so Finally restores the old value. With "A", fw
            ' converts the text to simplified characters; with "B", it returns the text unchanged.
            Fun_Days.PuC153 = "A"
            Assert.Equal("数据库设置", Fun_frmAuto.fw("資料庫設定"))
            Fun_Days.PuC153 = "B"
            Assert.Equal("資料庫設定", Fun_frmAuto.fw("資料庫設定"))
        Finally
            Fun_Days.PuC153 = old
        End Try
    End Sub

End Class
