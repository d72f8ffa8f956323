''' <summary>
''' Runs the built program as its users do: the two SQL Server stand-ins on free ports of this
''' machine (live with the schema and a fixture, test with the schema), a copy of the program whose
''' settings point at them, started under Xvfb; then reads the servers back through SqlClient.
''' </summary>
Public Class 執行環境
    Implements IDisposable

    Public Shared ReadOnly 根 As String = 找根(AppDomain.CurrentDomain.BaseDirectory)
    Private ReadOnly 夾 As String = Path.Combine(Path.GetTempPath(), "cbs-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly 伺服器 As New List(Of Process)
    Public ReadOnly 正式埠 As Integer
    Public ReadOnly 測試埠 As Integer
    Private ReadOnly 程式夾 As String = Path.Combine(夾, "app")

    Public Sub New(資料 As String)
        Directory.CreateDirectory(夾)
        File.WriteAllText(Path.Combine(夾, "fixture.sql"), 資料)
        正式埠 = 啟動伺服器("live", Path.Combine(夾, "fixture.sql"))
        測試埠 = 啟動伺服器("test", "")
        Directory.CreateDirectory(程式夾)
        For Each 檔 In Directory.GetFiles(Path.Combine(根, "src", "bin", "Debug", "net48"))
            File.Copy(檔, Path.Combine(程式夾, Path.GetFileName(檔)))
        Next
        指向("127.0.0.1,14331", 正式埠)
        指向("127.0.0.1,14332", 測試埠)
    End Sub

    ''' <summary>Points the program's setting that holds 原 ("host,port") at port 埠 of this machine.</summary>
    Public Sub 指向(原 As String, 埠 As Integer)
        Dim 設定 = Path.Combine(程式夾, "CalculatorBackendSYS.exe.config")
        File.WriteAllText(設定, File.ReadAllText(設定).Replace(原, "127.0.0.1," & 埠))
    End Sub

    Private Shared Function 找根(夾 As String) As String
        Do Until File.Exists(Path.Combine(夾, "src", "CalculatorBackendSYS.vbproj"))
            夾 = Path.GetDirectoryName(夾.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return 夾
    End Function

    Private Function 啟動伺服器(名 As String, 資料檔 As String) As Integer
        Dim 聽 As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        聽.Start()
        Dim 埠 = CType(聽.LocalEndpoint, Net.IPEndPoint).Port
        聽.Stop()
        Dim psi As New ProcessStartInfo("dotnet", String.Join(" ", {Path.Combine(根, "stubs", "SqlServer", "bin", "Debug", "net10.0", "SqlServer.dll"), 埠.ToString(),
            Path.Combine(夾, 名), Path.Combine(根, "src", "Schema"), 資料檔})) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Dim p = Process.Start(psi)
        伺服器.Add(p)
        Dim 行 = p.StandardOutput.ReadLineAsync()
        If Not 行.Wait(60000) OrElse 行.Result Is Nothing Then Throw New Exception("stand-in " & 名 & " did not start")
        Return 埠
    End Function

    ''' <summary>Runs the program to its end; 日期 pins its clock (faketime) to that day, 10 a.m.</summary>
    Public Sub 執行程式(Optional 日期 As Date? = Nothing)
        Dim 指令 = "-a mono " & Path.Combine(夾, "app", "CalculatorBackendSYS.exe")
        Dim 程式 = "xvfb-run"
        If 日期.HasValue Then
            程式 = "faketime"
            指令 = "-f ""@" & 日期.Value.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture) & " 10:00:00"" xvfb-run " & 指令
        End If
        Dim psi As New ProcessStartInfo(程式, 指令) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using p = Process.Start(psi)
            Dim 錯 = p.StandardError.ReadToEndAsync()
            Dim 出 = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(180000) Then p.Kill() : Throw New TimeoutException("the program did not end")
            Assert.True(p.ExitCode = 0, "the program failed: " & 出.Result & 錯.Result)
        End Using
    End Sub

    Private Shared Function 連線(埠 As Integer) As SqlConnection
        Return New SqlConnection("Data Source=127.0.0.1," & 埠 & ";Initial Catalog=MIVETRO-PGS-MSN;User ID=test;Password=test;Pooling=false")
    End Function

    Public Function 查詢(埠 As Integer, sql As String) As DataTable
        Dim 表 As New DataTable
        Using 連 = 連線(埠)
            Using da As New SqlDataAdapter(sql, 連)
                da.Fill(表)
            End Using
        End Using
        Return 表
    End Function

    Public Sub 執行(埠 As Integer, sql As String)
        Using 連 = 連線(埠)
            連.Open()
            Using 令 As New SqlCommand(sql, 連)
                令.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Both servers hold one row of 工人薪資彙總報表 for 特殊 and the week of d, with these 人數 and 金額.</summary>
    Public Sub 驗證彙總(特殊 As String, 人數 As Integer, 金額 As Double, d As Date)
        For Each 埠 In {正式埠, 測試埠}
            Dim 表 = 查詢(埠, "SELECT 年, 月, 周, 人數, 金額 FROM 工人薪資彙總報表 WHERE 特殊 = N'" & 特殊 & "'")
            Assert.Equal(1, 表.Rows.Count)
            Dim 列 = 表.Rows(0)
            Assert.Equal(d.ToString("yyyy", CultureInfo.InvariantCulture), 列("年").ToString())
            Assert.Equal(d.ToString("MM", CultureInfo.InvariantCulture), 列("月").ToString())
            Assert.Equal(日(週一(d)), 列("周").ToString())
            Assert.Equal(人數, CInt(列("人數")))
            Assert.Equal(金額, CDbl(列("金額")))
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p In 伺服器
            If Not p.HasExited Then p.Kill()
            p.WaitForExit()
        Next
        Directory.Delete(夾, True)
    End Sub
End Class

''' <summary>T-SQL that fills the stand-ins with a fixture.</summary>
Public Module 資料
    Public ReadOnly 今天 As Date = Date.Today

    Public Function 日(d As Date) As String
        Return d.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
    End Function

    Public Function 週一(d As Date) As Date
        Return d.AddDays(-((CInt(d.DayOfWeek) + 6) Mod 7))
    End Function

    ''' <summary>萬年曆 for the month of d.</summary>
    Public Function 月曆(d As Date) As String
        Dim 值 As New List(Of String)
        For i = 1 To Date.DaysInMonth(d.Year, d.Month)
            Dim x As New Date(d.Year, d.Month, i)
            值.Add("(N'" & 日(x) & "', N'星期" & "日一二三四五六"(CInt(x.DayOfWeek)) & "', " & If(x.DayOfWeek = DayOfWeek.Saturday OrElse x.DayOfWeek = DayOfWeek.Sunday, 1, 0) & ")")
        Next
        Return "INSERT INTO [MIVETRO-PGS-MSN].dbo.萬年曆 (日期, 星期, 假日) VALUES " & String.Join(", ", 值) & ";" & vbLf
    End Function

    ''' <summary>A user of the ERP and the staff record that goes with it; 部門 starting with 9 is a worker.</summary>
    Public Function 員工(帳號 As String, 部門 As String, 部門名稱 As String, 薪資 As Integer, Optional 在職 As Boolean = True) As String
        Return "INSERT INTO [MIVETRO-GPS-ERP-SYS].dbo.使用者權限管理表 (帳號, 密碼, 姓名, 部門, 職稱, 級別, ID卡號, CC63) VALUES (N'" & 帳號 & "', N'', N'" & 帳號 & "', N'" & 部門 & "', N'作業員', N'05', N'C" & 帳號 & "', " & If(在職, 0, 1) & ");" & vbLf &
            "INSERT INTO [MIVETRO-PGS-MSN].dbo.人員資料表 (帳號, 員工代碼, 部門名稱, 群組, 員工崗位, 入職日, 薪資狀態, 薪資) VALUES (N'" & 帳號 & "', N'E" & 帳號 & "', N'" & 部門名稱 & "', N'A', N'', N'2025/01/01', N'', " & 薪資 & ");" & vbLf
    End Function

    ''' <summary>One day's punches (第一 to 第六) of the worker's card.</summary>
    Public Function 打卡(帳號 As String, d As Date, ParamArray 時間 As String()) As String
        Dim 欄 = {"第一", "第二", "第三", "第四", "第五", "第六"}.Take(時間.Length)
        Return "INSERT INTO [MIVETRO-PGS-MSN].dbo.人事考勤明細表 (ID卡號, 日期, " & String.Join(", ", 欄) & ", 加班) VALUES (N'C" & 帳號 & "', N'" & 日(d) & "', N'" & String.Join("', N'", 時間) & "', 0);" & vbLf
    End Function

    ''' <summary>A manual week (虛擬考勤明細表) of seven in/out pairs, Monday first, dated by its Monday.</summary>
    Public Function 手動(帳號 As String, 週 As Date, ParamArray 時間 As String()) As String
        Return "INSERT INTO [MIVETRO-PGS-MSN].dbo.虛擬考勤明細表 (帳號, 一上, 一下, 二上, 二下, 三上, 三下, 四上, 四下, 五上, 五下, 六上, 六下, 日上, 日下, 日期) VALUES (N'" & 帳號 & "', N'" & String.Join("', N'", 時間) & "', N'" & 日(週) & "');" & vbLf
    End Function
End Module
