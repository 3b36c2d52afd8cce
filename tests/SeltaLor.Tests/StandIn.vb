Imports System.IO

''' <summary>
''' 測試共用：啟動 SQL Server 替身(新的資料夾、載入 src/Database 的結構)，寫入指向它的 SeltaLor.ini，
''' 複製平台替身的範例資料，再以程式自己的 fun_登入 開啟 AdoConn1 並載入系統參數。
''' </summary>
Public Class StandIn
    Implements IDisposable

    ''' <summary>
    ''' Per-fixture working folder under the system temp path; the GUID name keeps repeated or
    ''' concurrent runs apart. It receives the sample data and a "sql" subfolder for the server, is
    ''' written into the ini as [StandIn] DataFolder, and is deleted in Dispose.
    ''' </summary>
    Public ReadOnly DataFolder As String
    ''' <summary>
    ''' The server process started in the constructor and killed in Dispose.
    ''' </summary>
    Private ReadOnly proc As Process

    Public Sub New()
        Dim baseDir As String = AppDomain.CurrentDomain.BaseDirectory
        DataFolder = Path.Combine(Path.GetTempPath(), "seltalor-test-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(DataFolder, "sql"))
        ' Both sample trees are copied flat into the same folder root before the server starts.
        ' Because File.Copy overwrites, a file that exists in both trees keeps the MomoSDK copy.
        For Each sample In {"stubs/Shopee/sample", "stubs/MomoSDK/sample"}
            CopyDir(Path.Combine(RepoDir(baseDir), sample), DataFolder)
        Next

        Dim psi As New ProcessStartInfo("mono", String.Format("""{0}"" 0 ""{1}"" ""{2}""",
                                        Path.Combine(baseDir, "SqlServerStandIn.exe"), Path.Combine(DataFolder, "sql"), Path.Combine(baseDir, "Database")))
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        proc = Process.Start(psi)
        ' Blocks until the server writes its first stdout line. Only that line is read.
        Dim line As String = proc.StandardOutput.ReadLine()
        ' If the process exits without output, ReadLine returns Nothing, and the message ends with
        ' an empty value.
        If line Is Nothing OrElse Not line.StartsWith("LISTENING ") Then Throw New InvalidOperationException("SQL Server stand-in did not start: " & line)
        Dim port As String = line.Substring("LISTENING ".Length).Trim

        ' Written only after the port is known and before login. Lines are separated by LF only,
        ' and Password is left empty.
        File.WriteAllText(Path.Combine(baseDir, "SeltaLor.ini"),
                          "[Database]" & vbLf & "Server=127.0.0.1," & port & vbLf & "Database=SeltaLor" & vbLf &
                          "CentralDatabase=telbevia" & vbLf & "User=sa" & vbLf & "Password=" & vbLf & "LoginID=admin" & vbLf &
                          "[StandIn]" & vbLf & "DataFolder=" & DataFolder & vbLf)
        Dim msg As String = ""
        ' On failure the constructor throws, so no test in the collection gets a fixture.
        If Not SeltaLor.Fun_Days.fun_登入(msg) Then Throw New InvalidOperationException("login failed: " & msg)
    End Sub

    ''' <summary>
    ''' Precondition: baseDir or one of its ancestors contains a "stubs" folder. The search walks
    ''' upward from the test binaries.
    ''' </summary>
    Private Shared Function RepoDir(ByVal baseDir As String) As String
        Dim d As New DirectoryInfo(baseDir)
        Do Until Directory.Exists(Path.Combine(d.FullName, "stubs"))
            d = d.Parent
        Loop
        Return d.FullName
    End Function

    ''' <summary>
    ''' Recursive copy that keeps relative paths. With src=/r/s and file /r/s/a/b.json,
    ''' Substring(src.Length + 1) gives a/b.json, so src must not end with a separator.
    ''' </summary>
    Private Shared Sub CopyDir(ByVal src As String, ByVal dst As String)
        For Each f In Directory.GetFiles(src, "*", SearchOption.AllDirectories)
            Dim target As String = Path.Combine(dst, f.Substring(src.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            File.Copy(f, target, True)
        Next
    End Sub

    ''' <summary>
    ''' Order: close the shared connection, then stop the server, then delete its folder. Close
    ''' errors are swallowed so the server is still killed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            SeltaLor.Fun_Days.AdoConn1.Close()
        Catch
        End Try
        If Not proc.HasExited Then proc.Kill()
        Try
            ' Deletion errors are ignored, so the folder can stay behind in temp.
            Directory.Delete(DataFolder, True)
        Catch
        End Try
    End Sub
End Class

''' <summary>
''' xUnit creates one StandIn for every class tagged Collection("StandIn") and disposes it after the
''' last of them. Tests in one collection run serially, so the shared database and static connection
''' are never used concurrently.
''' </summary>
<CollectionDefinition("StandIn")>
Public Class StandInCollection
    Implements ICollectionFixture(Of StandIn)
End Class
