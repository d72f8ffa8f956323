''' <summary>
''' The two weekly salary summaries, run by the start on one fixture: 阿明 (W001) and 阿華 (W002) of
''' PRODUCTION, 阿強 (W003) of HARIAN GROUP, a worker who has left and an office clerk, each with
''' today's punches.
''' </summary>
Public Class 週薪資資料
    Implements IDisposable

    Public ReadOnly 環境 As 執行環境

    Public Sub New()
        環境 = New 執行環境(月曆(今天) &
            員工("W001", "910", "PRODUCTION", 800) & 打卡("W001", 今天, "07:55:10", "17:05:30") &
            員工("W002", "920", "PRODUCTION", 640) & 打卡("W002", 今天, "08:00:00", "20:00:00") &
            員工("W003", "930", "HARIAN GROUP", 480) & 打卡("W003", 今天, "07:45:00", "16:20:00") &
            員工("W004", "940", "PRODUCTION", 900, 在職:=False) & 打卡("W004", 今天, "08:00:00", "17:00:00") &
            員工("A001", "100", "PRODUCTION", 1000) & 打卡("A001", 今天, "08:00:00", "17:00:00"))
        環境.執行程式()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        環境.Dispose()
    End Sub
End Class

Public Class 人員薪資測試
    Implements IClassFixture(Of 週薪資資料)

    Private ReadOnly 環境 As 執行環境

    Public Sub New(資料 As 週薪資資料)
        環境 = 資料.環境
    End Sub

    ''' <summary>
    ''' W001: 08:00 to 17:00 once rounded, 540 minutes less the break, 8 hours at 800 / 8 = 800.
    ''' W002: 12 hours less 120 minutes = 10 hours, 8 at 80 and 2 overtime at 640 / 6: 640 + 213.
    ''' </summary>
    <Fact>
    Public Sub 實際工資_本週非HARIAN工人的人數與金額寫入兩台伺服器()
        環境.驗證彙總("0", 2, 1653, 今天)
    End Sub

    ''' <summary>W003: 08:00 to 16:00 once rounded, less the break, 7 hours at 480 / 8 = 420.</summary>
    <Fact>
    Public Sub 沖帳工資_本週HARIAN工人的人數與金額寫入兩台伺服器()
        環境.驗證彙總("1", 1, 420, 今天)
    End Sub
End Class

''' <summary>The rules the two summaries rest on, each through a run of the program.</summary>
Public Class 工時規則測試

    Private Shared Function 跑(資料 As String, Optional 日期 As Date? = Nothing) As 執行環境
        ' The totals query of each form needs a worker of its group, so a HARIAN GROUP worker with no
        ' punches stands in every fixture.
        Dim 環境 As New 執行環境(月曆(If(日期, 今天)) & 員工("H001", "990", "HARIAN GROUP", 480) & 資料)
        環境.執行程式(日期)
        Return 環境
    End Function

    ''' <summary>07:30 rounds up and 16:29 down (7 hours: 700); 07:29 down and 16:30 up (9 hours: 800 + 133).</summary>
    <Fact>
    Public Sub 打卡以30分為界取整點()
        Using 環境 = 跑(員工("W001", "910", "PRODUCTION", 800) & 打卡("W001", 今天, "07:30:00", "16:29:59") &
                        員工("W002", "910", "PRODUCTION", 800) & 打卡("W002", 今天, "07:29:59", "16:30:00"))
            環境.驗證彙總("0", 2, 700 + 933, 今天)
        End Using
    End Sub

    ''' <summary>240 minutes lose the 60-minute break (3 hours); 180 minutes keep all 3 hours.</summary>
    <Fact>
    Public Sub 滿240分鐘扣60分鐘休息()
        Using 環境 = 跑(員工("W001", "910", "PRODUCTION", 800) & 打卡("W001", 今天, "08:00:00", "12:00:00") &
                        員工("W002", "910", "PRODUCTION", 800) & 打卡("W002", 今天, "09:00:00", "12:00:00"))
            環境.驗證彙總("0", 2, 300 + 300, 今天)
        End Using
    End Sub

    ''' <summary>
    ''' From 660 minutes on, 120 are taken off and the hours above 8 are overtime at wage / 6:
    ''' 12 hours give 8 + 2 (800 + 267), 11 hours give 8 + 1 (800 + 133).
    ''' </summary>
    <Fact>
    Public Sub 超過8小時的部分計為加班()
        Using 環境 = 跑(員工("W001", "910", "PRODUCTION", 800) & 打卡("W001", 今天, "07:00:00", "19:00:00") &
                        員工("W002", "910", "PRODUCTION", 800) & 打卡("W002", 今天, "08:00:00", "19:00:00"))
            環境.驗證彙總("0", 2, 1067 + 933, 今天)
        End Using
    End Sub

    ''' <summary>
    ''' An out punch from 00:00 to 00:29 rounds to the day's end, as one from 23:30 does: 16:00 to
    ''' 00:10 is 16:00 to 23:59:59, 7 hours once less the break, in either form (700 and 420).
    ''' </summary>
    <Fact>
    Public Sub 零時30分前的打卡取當日終了()
        Using 環境 = 跑(員工("W001", "910", "PRODUCTION", 800) & 打卡("W001", 今天, "16:00:00", "00:10:00") &
                        員工("H002", "990", "HARIAN GROUP", 480) & 打卡("H002", 今天, "16:00:00", "00:10:00"))
            環境.驗證彙總("0", 1, 700, 今天)
            環境.驗證彙總("1", 2, 420, 今天)
        End Using
    End Sub

    ''' <summary>
    ''' Five punches over 11 hours with a gap of 90 minutes or more before the last take the first and
    ''' the last as the day's in and out (人員薪資_沖帳): 07:00 to 19:00 gives 8 + 2 hours, 480 + 160.
    ''' </summary>
    <Fact>
    Public Sub 沖帳五次打卡取第一與最後一次()
        Using 環境 = 跑(員工("W001", "910", "PRODUCTION", 800) &
                        員工("H002", "990", "HARIAN GROUP", 480) & 打卡("H002", 今天, "07:00:00", "11:00:00", "12:00:00", "16:00:00", "19:00:00"))
            環境.驗證彙總("1", 2, 640, 今天)
        End Using
    End Sub

    ''' <summary>A manual week takes the place of today's punches: 08:00 to 12:00 gives 3 hours, not 8.</summary>
    <Fact>
    Public Sub 手動考勤取代打卡()
        Dim 時間 = Enumerable.Repeat("", 14).ToArray()
        Dim k = (CInt(今天.DayOfWeek) + 6) Mod 7
        時間(2 * k) = "08:00:00"
        時間(2 * k + 1) = "12:00:00"
        Using 環境 = 跑(員工("W001", "910", "PRODUCTION", 800) & 打卡("W001", 今天, "08:00:00", "17:00:00") & 手動("W001", 週一(今天), 時間))
            環境.驗證彙總("0", 1, 300, 今天)
        End Using
    End Sub

    ''' <summary>
    ''' On Wednesday 2026/12/30 the week runs to Sunday 2027/01/03, so of a full manual week only the
    ''' four December days count: Monday 07:00 to 19:00 (8 + 2 hours: 800 + 267) and three days of 8
    ''' hours (2400).
    ''' </summary>
    <Fact>
    Public Sub 本週落在別月的日子不計()
        Dim 那天 As New Date(2026, 12, 30)
        Dim 時間 = Enumerable.Range(0, 14).Select(Function(i) If(i Mod 2 = 0, "08:00:00", "17:00:00")).ToArray()
        時間(0) = "07:00:00"
        時間(1) = "19:00:00"
        Using 環境 = 跑(員工("W001", "910", "PRODUCTION", 800) & 手動("W001", 週一(那天), 時間), 那天)
            環境.驗證彙總("0", 1, 1067 + 2400, 那天)
        End Using
    End Sub

    ''' <summary>A second run updates this week's rows on both servers and adds none.</summary>
    <Fact>
    Public Sub 再次執行只更新本週的列()
        Using 環境 = 跑(員工("W001", "910", "PRODUCTION", 800) & 打卡("W001", 今天, "08:00:00", "17:00:00"))
            環境.驗證彙總("0", 1, 800, 今天)
            環境.執行(環境.正式埠, 員工("W002", "910", "PRODUCTION", 640) & 打卡("W002", 今天, "08:00:00", "17:00:00"))
            環境.執行程式()
            環境.驗證彙總("0", 2, 800 + 640, 今天)
            環境.驗證彙總("1", 1, 0, 今天)
        End Using
    End Sub
End Class
