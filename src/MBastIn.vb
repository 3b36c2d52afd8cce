' Provides helpers for localized resource strings and for image files kept in the database.
' fun_ImgCh compares two files by content. fun_ImageZip shrinks a picture until it fits
' Fun_Days.PubImageSize. fun_fileUp streams a file into the staging table ImageTableCache and then
' moves that row into ImageTable, and fun_fileDown streams the ImageTable row back to a file under
' the Image folder. All database work goes through the shared command Fun_Days.AdoConn1.objCmd,
' whose CommandText is replaced before each statement.
Imports System.Data.SqlClient
Imports System.Security.Cryptography


Module MBastIn

    ''' <summary>
    ''' 資訊 LOGO
    ''' </summary>
    Public Function AppFromIcon() As System.Drawing.Icon
        AppFromIcon = My.Resources.EZ164
    End Function


    ''' <summary>
    ''' 傳入語系代碼，回傳字串(前面母片符號自動加上)。
    ''' </summary>
    ''' <param name="rLanguageNo">語系代碼</param>
    Public Function LanguageText(ByVal rLanguageNo As String) As String
        ' The key is the code with an "a" prefix, so "101" looks up resource a101, and a missing
        ' key gives Nothing.
        LanguageText = My.Resources.ResourceManager.GetString("a" & rLanguageNo)
    End Function

    ''' <summary>
    ''' 傳入語系代碼，回傳字串(前面母片符號自動加上)。 x
    ''' </summary>
    ''' <param name="rLanguageNo">語系代碼</param>
    Public Function LanguageTextX(ByVal rLanguageNo As String) As String
        ' Does the same lookup with an "x" prefix, so "101" reads x101.
        LanguageTextX = My.Resources.ResourceManager.GetString("x" & rLanguageNo)
    End Function

    ''' <summary>
    ''' 傳入語系代碼，回傳字串(無母片符號自動加上)。
    ''' </summary>
    ''' <param name="rLanguageNo">語系代碼</param>
    Public Function LangTBHand(ByVal rLanguageNo As String) As String
        ' Uses the code itself as the resource key, with no prefix.
        LangTBHand = My.Resources.ResourceManager.GetString(rLanguageNo)
    End Function


    ''' <summary>
    ''' 檔案與上傳圖片比對
    ''' </summary>
    ''' <param name="byNameDiff">資料庫內的檔案</param>
    ''' <param name="byNameNew">來源檔案</param>
    ''' <returns>資料庫內 byNameDiff 是否與傳入值(新的來源檔案)相同</returns>
    Public Function fun_ImgCh(ByVal byNameDiff As String, ByVal byNameNew As String) As Boolean

        Dim cvOldData As String = ""
        Dim cvNewData As String = ""
        ' Stays False unless the comparison below runs.
        Dim cvReturnVale As Boolean = False

        Try

            '載入資料庫內的檔案
            If My.Computer.FileSystem.FileExists(byNameDiff) Then
                '檔案設為可寫入，刪除檔案唯讀屬性。
                Dim oFileInfo As New System.IO.FileInfo(byNameDiff)
                ' Resetting the attributes to Normal clears read-only and any other flags on the
                ' file, even though the file is only being read.
                oFileInfo.Attributes = IO.FileAttributes.Normal
                '檔案屬性設定完成。

                cvOldData = Convert.ToBase64String(My.Computer.FileSystem.ReadAllBytes(byNameDiff).ToArray())
            End If

            '載入來源檔案
            If My.Computer.FileSystem.FileExists(byNameNew) Then
                '檔案設為可寫入，刪除檔案唯讀屬性。
                Dim oFileInfo As New System.IO.FileInfo(byNameNew)
                oFileInfo.Attributes = IO.FileAttributes.Normal
                '檔案屬性設定完成。

                cvNewData = Convert.ToBase64String(My.Computer.FileSystem.ReadAllBytes(byNameNew).ToArray())
            End If

            '資料比較
            If cvOldData = cvNewData Then
                cvReturnVale = True                 '相同
            Else
                cvReturnVale = False                '不相同
            End If

        Catch ex As Exception
            '------------------------------------------
            Err.Description = Err.Description
            ' Re-raises with the current description so the caller receives the original message.
            Err.Raise(1)
            '------------------------------------------
        End Try

        Return cvReturnVale

    End Function

    ''' <summary>
    ''' 資料上傳資料庫
    ''' </summary>
    ''' <param name="byType">類型</param>
    ''' <param name="byfileName">檔案名稱</param>
    ''' <param name="byfilelistName">檔案完整路徑</param>
    ''' <param name="byfilelistCopyName">副本檔案完整路徑</param>
    Public Sub fun_fileUp(ByVal byType As String, ByVal byfileName As String, ByVal byfilelistName As String, ByVal byfilelistCopyName As String)

        Dim cvSQL As String
        Dim cvFile As String = byfilelistName
        Dim cvWhere As String = ""
        Dim cvColumn As String = "C04"
        Dim cvDTab As String = "ImageTableCache"
        Dim intByteLong As Integer = 65536 '一次抓取資量(bytes)
        Dim fsr As System.IO.FileStream = Nothing

        Try
            ' When there is no source file, nothing changes in the database and no error is
            ' raised.
            If Not My.Computer.FileSystem.FileExists(cvFile) Then
                Exit Sub
            End If

            fsr = New System.IO.FileStream(cvFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            ' This filter selects the row by type (A01) and file name (A02), and every statement
            ' that follows reuses it.
            cvWhere = " A01={0} and A02={1} "
            cvWhere = String.Format(cvWhere, Fun_Days.SqlInsert(byType, False), Fun_Days.SqlInsert(byfileName, False))

            '刪除檔案
            cvSQL = " Delete {0} WHERE {1}"
            cvSQL = String.Format(cvSQL, cvDTab, cvWhere)
            Fun_Days.AdoConn1.objCmd.CommandText = cvSQL
            ' Clears any cache row left by an earlier run, including one from a failed upload, so
            ' the insert below does not create a duplicate.
            Fun_Days.AdoConn1.objCmd.ExecuteScalar()

            '新增檔案
            cvSQL = " Insert {0} (A01,A02,C01,C02,C03,C04) Values("
            cvSQL &= "{2},"              'A01
            cvSQL &= "{3},"          'A02
            ' C01 and C02 get the server time and C03 gets Fun_Days.PubMS_SysKEY. C04 starts as
            ' the empty binary 0x so that TEXTPTR returns a usable pointer for the appends below.
            cvSQL += "getdate(),getdate(),{1},0x)"
            cvSQL = String.Format(cvSQL, cvDTab, Fun_Days.SqlInsert(Fun_Days.PubMS_SysKEY, False), Fun_Days.SqlInsert(byType, False), Fun_Days.SqlInsert(byfileName, False))
            Fun_Days.AdoConn1.objCmd.CommandText = cvSQL
            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()

            '上傳檔案
            Dim strSQL As String = "DECLARE @ptrval varbinary(16) " & _
                                   "SELECT @ptrval = TEXTPTR(" & cvColumn & ") " & _
                                   "FROM " & cvDTab & " WHERE {2}" & _
                                   " UPDATETEXT " & cvDTab & "." & cvColumn & " @ptrval {0} 0 {1}"

            ' VB array bounds are inclusive, so this buffer holds intByteLong + 1 = 65537 bytes. A
            ' 150000-byte file is read as 65537, 65537 and 18926 bytes, written at offsets 0,
            ' 65537 and 131074.
            Dim myData(intByteLong) As Byte
            Dim intByteRead As Integer = fsr.Read(myData, 0, myData.Length)
            Dim intByteTotal As Integer = 0
            While intByteRead > 0
                ' The hex conversion is given the count actually read, because the last read
                ' usually fills only part of the buffer.
                Fun_Days.AdoConn1.objCmd.CommandText = String.Format(strSQL, intByteTotal, Fun_Days.ByteArrayToHexString(myData, intByteRead), cvWhere)
                Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
                ' The offset equals the bytes stored so far, so each chunk lands right after the
                ' previous one.
                intByteTotal += intByteRead
                intByteRead = fsr.Read(myData, 0, myData.Length)
            End While
            fsr.Close()

            ' Refreshes C02 once the last chunk has been written.
            cvSQL = " Update ImageTableCache set C02=getdate() "
            cvSQL &= " where A01=" & Fun_Days.SqlInsert(byType, False)
            cvSQL &= " and A02=" & Fun_Days.SqlInsert(byfileName, False)
            Fun_Days.AdoConn1.objCmd.CommandText = cvSQL
            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()

            '刪除舊的
            cvSQL = " Delete ImageTable  "
            cvSQL &= " where A01=" & Fun_Days.SqlInsert(byType, False)
            cvSQL &= " and A02=" & Fun_Days.SqlInsert(byfileName, False)
            Fun_Days.AdoConn1.objCmd.CommandText = cvSQL
            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()
            '新增新的
            cvSQL = " insert ImageTable"
            cvSQL += " select * from ImageTableCache "
            cvSQL &= " where A01=" & Fun_Days.SqlInsert(byType, False)
            cvSQL &= " and A02=" & Fun_Days.SqlInsert(byfileName, False)
            Fun_Days.AdoConn1.objCmd.CommandText = cvSQL
            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()

            '刪除舊的
            cvSQL = " Delete ImageTableCache  "
            cvSQL &= " where A01=" & Fun_Days.SqlInsert(byType, False)
            cvSQL &= " and A02=" & Fun_Days.SqlInsert(byfileName, False)
            Fun_Days.AdoConn1.objCmd.CommandText = cvSQL
            Fun_Days.AdoConn1.objCmd.ExecuteNonQuery()

        Catch ex As Exception
            ' The stream must be closed here, because the normal path closes it only after the
            ' loop.
            If fsr IsNot Nothing Then fsr.Close()
            '------------------------------------------
            Err.Description = Err.Description
            Err.Raise(1)
            '------------------------------------------
        End Try

    End Sub

    ''' <summary>
    ''' 資料庫中，下載圖片到本機
    ''' </summary>
    Public Function fun_fileDown(ByVal byType As String, ByVal byfileName As String) As Boolean

        Dim cvSQL As String
        Dim cvReturnVale As Boolean = False
        Dim cvWhere As String
        Dim cvColumn As String = "C04"
        Dim cvDTab As String = "ImageTable"
        ' This is the exact size of each read request, unlike the upload buffer, which is one byte
        ' larger.
        Dim intByteLong As Integer = 131072 '一次抓取資量(bytes)
        Dim fst As System.IO.FileStream = Nothing

        Try

            ' Data goes first to a temporary copy with a Down suffix, so the real file is replaced
            ' only after the whole download succeeds.
            Dim byfilelistNameE As String = Application.StartupPath & "\Image\" & Fun_Days.Trim(byfileName) & "Down"
            Dim byfilelistName As String = Application.StartupPath & "\Image\" & Fun_Days.Trim(byfileName)

            ' Removes a temporary file left by an earlier attempt, clearing read-only first so
            ' that the delete does not fail.
            If My.Computer.FileSystem.FileExists(byfilelistNameE) Then
                '檔案設為可寫入，刪除檔案唯讀屬性。
                Dim oFileInfo As New System.IO.FileInfo(byfilelistNameE)
                oFileInfo.Attributes = IO.FileAttributes.Normal
                '檔案屬性設定完成。
                My.Computer.FileSystem.DeleteFile(byfilelistNameE)
            End If

            cvWhere = " A01={0} and A02={1}"
            cvWhere = String.Format(cvWhere, Fun_Days.SqlInsert(byType, False), Fun_Days.SqlInsert(byfileName, False))

            '檢查檔案是否存在，並抓大小
            cvSQL = "SELECT DATALENGTH(" & cvColumn & ") FROM " & cvDTab & " WHERE " & cvWhere
            Fun_Days.AdoConn1.objCmd.CommandText = cvSQL
            Dim oTemp = Fun_Days.AdoConn1.objCmd.ExecuteScalar()

            ' No matching row gives Nothing and a NULL C04 gives DBNull, and both lead to the
            ' no-image error. A zero-length C04 passes this check, skips the loop and produces an
            ' empty file.
            If Not oTemp Is Nothing AndAlso Not oTemp Is DBNull.Value Then

                Dim intBytes As Integer = CInt(oTemp)

                '讀取檔案
                Dim strSQL As String = "DECLARE @ptrval varbinary(16) " & _
                "SELECT @ptrval = TEXTPTR(" & cvColumn & ") " & _
                "FROM " & cvDTab & " WHERE {2}" & _
                " READTEXT " & cvDTab & "." & cvColumn & " @ptrval {0} {1}"

                Dim intByteStart As Integer = 0
                fst = New System.IO.FileStream(byfilelistNameE, System.IO.FileMode.Create)
                While intByteStart < intBytes
                    ' Requests the smaller of the remaining length and 131072 bytes, so 300000
                    ' bytes are fetched as 131072, 131072 and 37856.
                    Dim intByteRead As Integer = IIf(intBytes - intByteStart >= intByteLong, intByteLong, intBytes - intByteStart)
                    Fun_Days.AdoConn1.objCmd.CommandText = String.Format(strSQL, intByteStart, intByteRead, cvWhere)
                    ' READTEXT returns the chunk as the single scalar value, a byte array.
                    Dim myData As Byte() = Fun_Days.AdoConn1.objCmd.ExecuteScalar()
                    fst.Write(myData, 0, myData.Length)
                    intByteStart += intByteRead
                End While
                fst.Close()

                If My.Computer.FileSystem.FileExists(byfilelistName) Then
                    '檔案設為可寫入，刪除檔案唯讀屬性。
                    Dim oFileInfo As New System.IO.FileInfo(byfilelistName)
                    oFileInfo.Attributes = IO.FileAttributes.Normal
                    '檔案屬性設定完成。
                End If

                ' Overwrites the target with the finished download, then removes the temporary
                ' copy.
                My.Computer.FileSystem.CopyFile(byfilelistNameE, byfilelistName, True)
                My.Computer.FileSystem.DeleteFile(byfilelistNameE)

            Else
                Err.Description = "無圖片可供讀取。"
                Err.Raise(1)
            End If

            cvReturnVale = True

        Catch ex As Exception

            '------------------------------------------
            cvReturnVale = False
            ' The error is re-raised in every case, so a failure reaches the caller as an
            ' exception and the function only ever returns True.
            If fst IsNot Nothing Then fst.Close()
            Err.Description = Err.Description
            Err.Raise(1)
            '------------------------------------------

        End Try

        Return cvReturnVale

    End Function


    ''' <summary>
    ''' 檔案是否超過 GIF 大小 100 KB
    ''' </summary>
    Public Function fun_ImageZip(ByVal byfineName As String, ByVal byfineNewName As String, Optional ByVal leShow As Boolean = True) As Boolean

        Dim cvReturnVale As Boolean = False
        Dim img As System.Drawing.Image = Nothing

        Try

            ' When the source file is missing, nothing is written and the function still returns
            ' True.
            If My.Computer.FileSystem.FileExists(byfineName) Then
                '檔案設為可寫入，刪除檔案唯讀屬性。
                Dim oFileInfo As New System.IO.FileInfo(byfineName)
                oFileInfo.Attributes = IO.FileAttributes.Normal
                '檔案屬性設定完成。

                Dim obyte As Byte() = My.Computer.FileSystem.ReadAllBytes(byfineName)
                ' Files within the size limit are copied unchanged, without re-encoding.
                If Fun_Days.PubImageSize >= obyte.Length Then
                    My.Computer.FileSystem.CopyFile(byfineName, byfineNewName, True)
                Else

                    Dim cvValue As Double
                    img = New System.Drawing.Bitmap(byfineName)

                    ' Scales to 560 pixels wide keeping the aspect ratio, then down to at most 450
                    ' high. For example, 800x1000 becomes 560x700 and then 360x450, while 1120x900
                    ' becomes 560x450 in one step. Each replaced image is disposed.
                    If img.Width > 560 Then
                        cvValue = 560 / img.Width
                        Dim imgOld As System.Drawing.Image = img
                        img = img.GetThumbnailImage(560, Convert.ToInt32(img.Height * cvValue), Nothing, Nothing)
                        imgOld.Dispose()
                    End If

                    If img.Height > 450 Then
                        cvValue = 450 / img.Height
                        Dim imgOld As System.Drawing.Image = img
                        img = img.GetThumbnailImage(Convert.ToInt32(img.Width * cvValue), 450, Nothing, Nothing)
                        imgOld.Dispose()
                    End If

                    ' Takes the second installed encoder by position and saves with quality 70.
                    Dim ImageInfo As System.Drawing.Imaging.ImageCodecInfo = System.Drawing.Imaging.ImageCodecInfo.GetImageEncoders()(1)
                    Dim Quality As Long = 70
                    Dim EncoderParameters As New System.Drawing.Imaging.EncoderParameters()
                    EncoderParameters.Param(0) = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, Quality)

                    img.Save(byfineNewName, ImageInfo, EncoderParameters)

                    '驗證副本檔案，是否超過 100 KB
                    obyte = My.Computer.FileSystem.ReadAllBytes(byfineNewName)
                    ' Checks the re-encoded file against the same Fun_Days.PubImageSize limit and
                    ' raises an error when it is still too large.
                    If Fun_Days.PubImageSize < obyte.Length Then
                        '------------------------------------------
                        Err.Description = "圖片壓縮後，圖片大小依然超過 100 KB，請縮小來源檔大小。"
                        Err.Raise(1)
                        '------------------------------------------
                    End If

                    img.Dispose()

                End If

            End If

            cvReturnVale = True

        Catch ex As Exception

            '------------------------------------------
            cvReturnVale = False
            If img IsNot Nothing Then img.Dispose()
            ' With leShow False the error is swallowed and the caller gets False. Otherwise the
            ' error is re-raised.
            If leShow Then
                Err.Description = Err.Description
                Err.Raise(1)
            End If
            '------------------------------------------

        End Try

        Return cvReturnVale

    End Function

End Module
