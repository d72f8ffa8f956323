' Runs a weekly payroll offset form. On load it maximizes the window, loads language text and
' snaps the two date pickers to the Monday–Sunday week that contains today. It then labels seven
' day buttons with that week's dates. On Shown it fills the year, group, level and region boxes
' from the shared reader and connection, calls Set_使用者清單, sets 沖帳工資計算完成 to -1 and closes the form.
' Week buttons move the range, resync the year and month boxes through 日期判斷 and reload the list,
' while grid handlers highlight rows, pick values, save a row and recompute derived pay columns.
Partial Public Class 人員薪資_沖帳
    Inherits Form

    ''' <summary>
    ''' Reads X1 as "HH:mm..." text, rounds it to the nearest whole hour (half past rounds up), adds
    ''' four hours and writes "HH:00:00" back to X1, wrapping past midnight. For example, "21:45"
    ''' falls in the 21:30–22:29 window and becomes "02:00:00", and "09:10" becomes "13:00:00". An
    ''' hour outside "00"–"23" leaves X1 unchanged.
    ''' </summary>
    Private Sub Set_時段定點_加四小時()
        Dim X_Hr As String = Microsoft.VisualBasic.Left(X1, 2)
        ' Mid counts from 1, so characters 4–5 of "HH:mm:ss" are the minutes.
        Dim X_Min As String = Mid(X1, 4, 2) 'Mid(字串,起始位置,取出個數)
        ' And/Or do not short-circuit, so CInt(X_Min) runs in every test, and non-numeric minutes
        ' throw. Each branch covers the hour from half past one hour to just before half past the
        ' next.
        If (X_Hr = "23" And CInt(X_Min) >= 30) Or (X_Hr = "00" And CInt(X_Min) < 30) Then
            X1 = "04:00:00"
        ElseIf (X_Hr = "00" And CInt(X_Min) >= 30) Or (X_Hr = "01" And CInt(X_Min) < 30) Then
            X1 = "05:00:00"
        ElseIf (X_Hr = "01" And CInt(X_Min) >= 30) Or (X_Hr = "02" And CInt(X_Min) < 30) Then
            X1 = "06:00:00"
        ElseIf (X_Hr = "02" And CInt(X_Min) >= 30) Or (X_Hr = "03" And CInt(X_Min) < 30) Then
            X1 = "07:00:00"
        ElseIf (X_Hr = "03" And CInt(X_Min) >= 30) Or (X_Hr = "04" And CInt(X_Min) < 30) Then
            X1 = "08:00:00"
        ElseIf (X_Hr = "04" And CInt(X_Min) >= 30) Or (X_Hr = "05" And CInt(X_Min) < 30) Then
            X1 = "09:00:00"
        ElseIf (X_Hr = "05" And CInt(X_Min) >= 30) Or (X_Hr = "06" And CInt(X_Min) < 30) Then
            X1 = "10:00:00"
        ElseIf (X_Hr = "06" And CInt(X_Min) >= 30) Or (X_Hr = "07" And CInt(X_Min) < 30) Then
            X1 = "11:00:00"
        ElseIf (X_Hr = "07" And CInt(X_Min) >= 30) Or (X_Hr = "08" And CInt(X_Min) < 30) Then
            X1 = "12:00:00"
        ElseIf (X_Hr = "08" And CInt(X_Min) >= 30) Or (X_Hr = "09" And CInt(X_Min) < 30) Then
            X1 = "13:00:00"
        ElseIf (X_Hr = "09" And CInt(X_Min) >= 30) Or (X_Hr = "10" And CInt(X_Min) < 30) Then
            X1 = "14:00:00"
        ElseIf (X_Hr = "10" And CInt(X_Min) >= 30) Or (X_Hr = "11" And CInt(X_Min) < 30) Then
            X1 = "15:00:00"
        ElseIf (X_Hr = "11" And CInt(X_Min) >= 30) Or (X_Hr = "12" And CInt(X_Min) < 30) Then
            X1 = "16:00:00"
        ElseIf (X_Hr = "12" And CInt(X_Min) >= 30) Or (X_Hr = "13" And CInt(X_Min) < 30) Then
            X1 = "17:00:00"
        ElseIf (X_Hr = "13" And CInt(X_Min) >= 30) Or (X_Hr = "14" And CInt(X_Min) < 30) Then
            X1 = "18:00:00"
        ElseIf (X_Hr = "14" And CInt(X_Min) >= 30) Or (X_Hr = "15" And CInt(X_Min) < 30) Then
            X1 = "19:00:00"
        ElseIf (X_Hr = "15" And CInt(X_Min) >= 30) Or (X_Hr = "16" And CInt(X_Min) < 30) Then
            X1 = "20:00:00"
        ElseIf (X_Hr = "16" And CInt(X_Min) >= 30) Or (X_Hr = "17" And CInt(X_Min) < 30) Then
            X1 = "21:00:00"
        ElseIf (X_Hr = "17" And CInt(X_Min) >= 30) Or (X_Hr = "18" And CInt(X_Min) < 30) Then
            X1 = "22:00:00"
        ElseIf (X_Hr = "18" And CInt(X_Min) >= 30) Or (X_Hr = "19" And CInt(X_Min) < 30) Then
            X1 = "23:00:00"
        ElseIf (X_Hr = "19" And CInt(X_Min) >= 30) Or (X_Hr = "20" And CInt(X_Min) < 30) Then
            X1 = "00:00:00"
        ElseIf (X_Hr = "20" And CInt(X_Min) >= 30) Or (X_Hr = "21" And CInt(X_Min) < 30) Then
            X1 = "01:00:00"
        ElseIf (X_Hr = "21" And CInt(X_Min) >= 30) Or (X_Hr = "22" And CInt(X_Min) < 30) Then
            X1 = "02:00:00"
        ElseIf (X_Hr = "22" And CInt(X_Min) >= 30) Or (X_Hr = "23" And CInt(X_Min) < 30) Then
            X1 = "03:00:00"
        End If
    End Sub
    ''' <summary>
    ''' Parses 計算(0) and 計算(1) as exact "HH:mm:ss" times on the same day and stores the absolute gap
    ''' in minutes in 間隔1. For example, "08:00:00" and "17:30:00" give 570. There is no wrap at
    ''' midnight, so "23:00:00" and "01:00:00" give 1320. Text in any other format makes ParseExact
    ''' throw.
    ''' </summary>
    Private Sub 時間比對()
        ' The brackets are added to both the value and the pattern, so they must match literally.
        ' Passing Nothing as the provider uses the current culture.
        Dim ET1 = DateTime.ParseExact("[" & 計算(0) & "]", "[HH:mm:ss]", Nothing)
        Dim ET2 = DateTime.ParseExact("[" & 計算(1) & "]", "[HH:mm:ss]", Nothing)
        間隔1 = Math.Abs(DateDiff(DateInterval.Minute, ET1, ET2))
    End Sub
    ''' <summary>
    ''' SQL_考勤級別讀取 must leave dr open on conn. The blank first item gives the box an empty choice.
    ''' </summary>
    Private Sub 級別清單()
        SQL_考勤級別讀取()
        級別_cb.Items.Clear()
        級別_cb.Items.Add("")
        Do While dr.Read
            級別_cb.Items.Add(dr("級別"))
        Loop
        ' Closes the connection only after the reader is drained, because dr depends on it.
        conn.Close()
    End Sub
    ''' <summary>
    ''' The region choices come from dialog text entries 16 and 17, after a blank entry.
    ''' </summary>
    Private Sub 地區清單()
        地區_cb.Items.Clear()
        地區_cb.Items.Add("")
        地區_cb.Items.Add(對話框(16))
        地區_cb.Items.Add(對話框(17))
    End Sub
    ''' <summary>
    ''' Unlike the other lists, the year box gets no blank entry.
    ''' </summary>
    Private Sub 年分清單()
        SQL_年分清單()
        年份2_cb.Items.Clear()
        Do While dr.Read
            年份2_cb.Items.Add(dr("日期"))
        Loop
        conn.Close()
    End Sub
    ''' <summary>
    ''' Both group boxes receive the same department names from one read, each after a blank entry.
    ''' </summary>
    Private Sub 群組清單()
        SQL_人員薪資表_群組()
        群組_cb.Items.Clear()
        群組1_cb.Items.Clear()
        群組_cb.Items.Add("")
        群組1_cb.Items.Add("")
        Do While dr.Read
            群組_cb.Items.Add(dr("部門名稱"))
            群組1_cb.Items.Add(dr("部門名稱"))
        Loop
        conn.Close()
    End Sub
    ''' <summary>
    ''' Labels the seven buttons with consecutive dates from 開始日期_dtp, so it must run after the
    ''' start date has moved.
    ''' </summary>
    Private Sub 星期設定()
        星1_bt.Text = Format(開始日期_dtp.Value, "yyyy/MM/dd")
        星2_bt.Text = Format(開始日期_dtp.Value.AddDays(1), "yyyy/MM/dd")
        星3_bt.Text = Format(開始日期_dtp.Value.AddDays(2), "yyyy/MM/dd")
        星4_bt.Text = Format(開始日期_dtp.Value.AddDays(3), "yyyy/MM/dd")
        星5_bt.Text = Format(開始日期_dtp.Value.AddDays(4), "yyyy/MM/dd")
        星6_bt.Text = Format(開始日期_dtp.Value.AddDays(5), "yyyy/MM/dd")
        星7_bt.Text = Format(開始日期_dtp.Value.AddDays(6), "yyyy/MM/dd")
    End Sub
    Private Sub 人員薪資_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.WindowState = FormWindowState.Maximized
        Me.AutoScroll = True
        之前選擇 = -1
        介面 = "H611"  '欲使用的物件名稱
        語言轉換讀取()

        首次開啟 = True
        結束日期_dtp.Value = Today
        開始日期_dtp.Value = 結束日期_dtp.Value
        ' With Sunday first, Weekday returns 1 for Sunday through 7 for Saturday.
        Dim 星期判斷 = Microsoft.VisualBasic.DateAndTime.Weekday(結束日期_dtp.Value, FirstDayOfWeek.Sunday) '星期幾

        ' Each branch pushes the end date forward to the coming Sunday, and a Sunday (1) stays as
        ' it is. Going back six days then gives that week's Monday; for example, a Wednesday moves
        ' 4 days to Sunday, and the start becomes the Monday two days before that Wednesday.
        If 星期判斷 = 7 Then '周六
            結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(1)
        ElseIf 星期判斷 = 6 Then '周五
            結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(2)
        ElseIf 星期判斷 = 5 Then '周四
            結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(3)
        ElseIf 星期判斷 = 4 Then '周三
            結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(4)
        ElseIf 星期判斷 = 3 Then '周二
            結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(5)
        ElseIf 星期判斷 = 2 Then '周一
            結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(6)
        End If
        開始日期_dtp.Value = 結束日期_dtp.Value.AddDays(-6)
        結束日期_dtp.Value = 開始日期_dtp.Value.AddDays(6)

        本周周一 = 開始日期_dtp.Value
        星期設定()
        ' Only the "00" login level sees the button that toggles 總清單_dgv.
        If 登入人級別 = "00" Then
            縮放2_bt.Visible = True
        Else
            縮放2_bt.Visible = False
        End If

        工人 = True
        在職 = True
        總清單_dgv.Visible = False
        視窗3_pl.Visible = False
        總清單_dgv.SendToBack()
        Panel2.SendToBack()
    End Sub
    Private Sub 人員薪資_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        年分清單()
        年份2_cb.Text = Year(Microsoft.VisualBasic.DateAndTime.Today)
        月份2_cb.SelectedIndex = Month(Microsoft.VisualBasic.DateAndTime.Today) - 1

        群組清單()
        群組1_cb.Text = "HARIAN GROUP"
        級別清單()
        地區清單()
        Set_使用者清單()
        首次開啟 = False
        沖帳工資計算完成 = -1
        ' The form closes as soon as the list is loaded and 沖帳工資計算完成 has been reset.
        Me.Close()
    End Sub
    Private Sub 人員薪資_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        清單1_dgv.RowsDefaultCellStyle.Font = New Font("微軟正黑體", 7.6F) '變更字型
    End Sub
    Private Sub 語轉扭_bt_Click(sender As Object, e As EventArgs)
        介面 = "H611"  '欲使用的物件名稱
        語言轉換讀取()
        首次開啟 = False
    End Sub
    ''' <summary>
    ''' Restores the theme background on the row stored in 之前選擇, highlights the clicked row and
    ''' records its index. It then acts on the clicked column: 0 picks a group, 11 opens a status
    ''' dialog and 49 saves the row.
    ''' </summary>
    Private Sub 清單1_dgv_MouseUp(sender As Object, e As MouseEventArgs)
        If 清單1_dgv.SelectedCells.Count > 0 Then
            ' -1, set on load, means no row has been highlighted yet.
            If 之前選擇 = -1 Then
            Else
                If 深色風格 = False Then
                    清單1_dgv.Rows(之前選擇).DefaultCellStyle.BackColor = Color.White '儲存格顏色變更
                Else
                    清單1_dgv.Rows(之前選擇).DefaultCellStyle.BackColor = Color.Black '儲存格顏色變更
                End If
            End If
            If 深色風格 = False Then
                清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).DefaultCellStyle.BackColor = Color.LightGreen  '儲存格顏色變更
                之前選擇 = 清單1_dgv.SelectedCells(0).RowIndex
            Else
                清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).DefaultCellStyle.BackColor = Color.Green  '儲存格顏色變更
                之前選擇 = 清單1_dgv.SelectedCells(0).RowIndex
            End If
            ' Column 0 acts only in group-select mode; in input mode the cell is edited directly.
            If 清單1_dgv.SelectedCells(0).ColumnIndex = 0 Then
                If 群組選擇_ch.Checked = True Then
                    群組_cb.Text = 清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                    ' The cell is overwritten with whatever 群組_cb.Text holds after CB選擇清單 returns.
                    CB選擇清單(群組_cb, 群組_cb.Text)
                    清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(0).Value = 群組_cb.Text
                End If
            ElseIf 清單1_dgv.SelectedCells(0).ColumnIndex = 11 Then
                ' Keeps the old status text so it can be put back if the dialog returns nothing.
                Dim 狀態文本 As String = 清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(11).Value.ToString
                ' Clears all 3001 PPBB slots, then fills slots 0–4 with dialog text 0–4, which
                ' leaves NN1 at 4, the last filled index.
                For I As Integer = 0 To 3000
                    PPBB(I) = ""
                Next
                For K As Integer = 0 To 4
                    PPBB(K) = 對話框(K)
                    NN1 = K
                Next
                下拉清單_2.ShowDialog()
                ' An empty PPAA restores the saved text instead of blanking the cell.
                If PPAA = "" Then
                    清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(11).Value = 狀態文本
                Else
                    清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(11).Value = PPAA
                End If
            ElseIf 清單1_dgv.SelectedCells(0).ColumnIndex = 49 Then
                ' PA30 and PA31 both take column 0, PA32 takes column 12 and PA33 takes column 50.
                ' Both group boxes are then reloaded after SQL_人員薪資表_修改.
                PA30 = 清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(0).Value
                PA31 = 清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(0).Value
                PA32 = 清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(12).Value
                PA33 = 清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(50).Value
                SQL_人員薪資表_修改()
                群組清單()
                ' The OK/Cancel result is ignored.
                MsgBox(系統語言字典("H509-126-" & 語言), vbOKCancel)
            End If
        End If
    End Sub
    ''' <summary>
    ''' On every cell entry, recomputes each row from column 12: columns 31 and 32 are column 12
    ''' divided by 8 and by 6, columns 29 and 30 multiply those by columns 33 and 34, and column 13
    ''' is their sum. For example, 48000 with 2 and 3 gives 6,000, 8,000, 12,000, 24,000 and 36000.
    ''' </summary>
    Private Sub 清單1_dgv_CellEnter(sender As Object, e As DataGridViewCellEventArgs)
        For i As Integer = 0 To 清單1_dgv.Rows.Count - 1
            If IsDBNull(清單1_dgv.Rows(i).Cells(12).Value) = True Then
            Else
                ' Rows whose column 12 is DBNull or empty keep their previous derived values.
                If 清單1_dgv.Rows(i).Cells(12).Value.ToString <> "" Then
                    清單1_dgv.Rows(i).Cells(31).Value = Format(清單1_dgv.Rows(i).Cells(12).Value / 8, "#,##0")
                    清單1_dgv.Rows(i).Cells(32).Value = Format(清單1_dgv.Rows(i).Cells(12).Value / 6, "#,##0")
                    清單1_dgv.Rows(i).Cells(29).Value = Format((清單1_dgv.Rows(i).Cells(12).Value / 8) * CLng(清單1_dgv.Rows(i).Cells(33).Value.ToString), "#,##0")
                    清單1_dgv.Rows(i).Cells(30).Value = Format((清單1_dgv.Rows(i).Cells(12).Value / 6) * CLng(清單1_dgv.Rows(i).Cells(34).Value.ToString), "#,##0")
                    清單1_dgv.Rows(i).Cells(13).Value = CLng(清單1_dgv.Rows(i).Cells(29).Value.ToString) + CLng(清單1_dgv.Rows(i).Cells(30).Value.ToString)
                End If
            End If
            清單1_dgv.Rows(i).Cells(表頭(30)).Value = 清單1_dgv.Rows(i).Cells(表頭(25)).Value
            ' Upper-cases columns 0 and 1 so the text is stored in one case.
            If 清單1_dgv.Rows(i).Cells(0).Value.ToString <> "" Then
                清單1_dgv.Rows(i).Cells(0).Value = 清單1_dgv.Rows(i).Cells(0).Value.ToString.ToUpper
            End If
            If 清單1_dgv.Rows(i).Cells(1).Value.ToString <> "" Then
                清單1_dgv.Rows(i).Cells(1).Value = 清單1_dgv.Rows(i).Cells(1).Value.ToString.ToUpper
            End If
        Next
    End Sub
    ''' <summary>
    ''' Moves to the previous week. The end date is set first because it comes from the old start: a
    ''' Monday start moves the end to the Sunday before it and the start back seven days.
    ''' </summary>
    Private Sub DA1_bt_Click(sender As Object, e As EventArgs)
        結束日期_dtp.Value = 開始日期_dtp.Value.AddDays(-1)
        開始日期_dtp.Value = 開始日期_dtp.Value.AddDays(-7)
        日期判斷()
        星期設定()
        Set_使用者清單()
    End Sub
    ''' <summary>
    ''' Recomputes the current Monday–Sunday week the same way as on load.
    ''' </summary>
    Private Sub DA2_bt_Click(sender As Object, e As EventArgs)
        結束日期_dtp.Value = Today
        開始日期_dtp.Value = 結束日期_dtp.Value
        Dim 星期判斷 = Microsoft.VisualBasic.DateAndTime.Weekday(結束日期_dtp.Value, FirstDayOfWeek.Sunday) '星期幾

        If 星期判斷 = 7 Then '周六
            結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(1)
        ElseIf 星期判斷 = 6 Then '周五
            結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(2)
        ElseIf 星期判斷 = 5 Then '周四
            結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(3)
        ElseIf 星期判斷 = 4 Then '周三
            結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(4)
        ElseIf 星期判斷 = 3 Then '周二
            結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(5)
        ElseIf 星期判斷 = 2 Then '周一
            結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(6)
        End If
        開始日期_dtp.Value = 結束日期_dtp.Value.AddDays(-6)
        結束日期_dtp.Value = 開始日期_dtp.Value.AddDays(6)
        日期判斷()
        星期設定()
        Set_使用者清單()
    End Sub
    ''' <summary>
    ''' Moves to the next week. The end date (old start + 13) is set before the start (old start +
    ''' 7), because both come from the old start.
    ''' </summary>
    Private Sub DA3_bt_Click(sender As Object, e As EventArgs)
        結束日期_dtp.Value = 開始日期_dtp.Value.AddDays(13)
        開始日期_dtp.Value = 開始日期_dtp.Value.AddDays(7)
        日期判斷()
        星期設定()
        Set_使用者清單()
    End Sub
    ''' <summary>
    ''' Reloads the list for the current range without moving the dates.
    ''' </summary>
    Private Sub 重新讀取_bt_Click(sender As Object, e As EventArgs) Handles 重新讀取_bt.Click
        日期判斷()
        星期設定()
        Set_使用者清單()
    End Sub
    ''' <summary>
    ''' Syncs the year and month boxes with the range. When a week spans two years or months, it
    ''' stores both parts in PA17/PA18 and shows today's value instead.
    ''' </summary>
    Private Sub 日期判斷()
        ' The first four characters of "yyyy/MM/dd" are the year.
        If Microsoft.VisualBasic.Left(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 4) <> Microsoft.VisualBasic.Left(Format(結束日期_dtp.Value, "yyyy/MM/dd"), 4) Then
            PA17 = Microsoft.VisualBasic.Left(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 4)
            PA18 = Microsoft.VisualBasic.Left(Format(結束日期_dtp.Value, "yyyy/MM/dd"), 4)
            年份2_cb.Text = Microsoft.VisualBasic.Left(Format(Microsoft.VisualBasic.DateAndTime.Today, "yyyy/MM/dd"), 4)
        Else
            If Microsoft.VisualBasic.Left(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 4) <> 年份2_cb.Text Then
                年份2_cb.Text = Microsoft.VisualBasic.Left(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 4)
            End If
        End If
        ' Characters 6–7 are the month. This check runs after the year check, so a week from
        ' December into January ends with the months "12" and "01" in PA17/PA18.
        If Mid(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 6, 2) <> Mid(Format(結束日期_dtp.Value, "yyyy/MM/dd"), 6, 2) Then
            PA17 = Mid(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 6, 2)
            PA18 = Mid(Format(結束日期_dtp.Value, "yyyy/MM/dd"), 6, 2)
            月份2_cb.Text = Mid(Format(Microsoft.VisualBasic.DateAndTime.Today, "yyyy/MM/dd"), 6, 2)
        Else
            If Mid(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 6, 2) <> 月份2_cb.Text Then
                月份2_cb.Text = Mid(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 6, 2)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Setting both boxes by hand keeps input and select mode exclusive; input mode makes column 0
    ''' editable.
    ''' </summary>
    Private Sub 群組輸入_ch_CheckedChanged(sender As Object, e As EventArgs)
        群組輸入_ch.Checked = True
        群組選擇_ch.Checked = False
        清單1_dgv.Columns(0).ReadOnly = False
    End Sub
    ''' <summary>
    ''' Select mode locks column 0, so group names change only through the column 0 picker in the
    ''' mouse handler.
    ''' </summary>
    Private Sub 群組選擇_ch_CheckedChanged(sender As Object, e As EventArgs)
        群組輸入_ch.Checked = False
        群組選擇_ch.Checked = True
        清單1_dgv.Columns(0).ReadOnly = True
    End Sub
    ''' <summary>
    ''' Toggles the settings panel and centres it in the form. A 1200-wide form and a 400-wide panel
    ''' give an X of (1200 - 400) / 2 = 400. The panel opens only when 群組1_cb shows "HARIAN GROUP".
    ''' </summary>
    Private Sub 設定_bt_Click(sender As Object, e As EventArgs)
        Dim WW As Integer = Me.Size.Width
        Dim HH As Integer = Me.Size.Height
        Dim WW1 As Integer = 視窗3_pl.Width
        Dim HH1 As Integer = 視窗3_pl.Height
        首次開啟 = False
        If 視窗3_pl.Visible = False Then
            If 群組1_cb.Text <> "HARIAN GROUP" Then
                MsgBox(系統語言字典("H611-110-" & 語言), vbOKCancel)
            Else
                視窗3_pl.Location = New Point((WW - WW1) / 2, (HH - HH1) / 2)
                視窗3_pl.Visible = True
                視窗3_pl.BringToFront()
                極限設定()
            End If
        Else
            視窗3_pl.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Any overtime change re-runs 極限設定.
    ''' </summary>
    Private Sub 加班_nud_ValueChanged(sender As Object, e As EventArgs)
        極限設定()
    End Sub
    ''' <summary>
    ''' With an amount of 300000, a total of 1200000, an average of 100000 and 5 days allowed, the
    ''' ratio is 25 and the remaining days are 2. A result outside a control's Minimum/Maximum
    ''' throws ArgumentOutOfRangeException.
    ''' </summary>
    Private Sub 沖帳金額_nud_ValueChanged(sender As Object, e As EventArgs)
        ' Both rates divide by a box that may still be zero; nothing is set until both are filled.
        If 總數_nud.Value = 0 Or 平均每天_nud.Value = 0 Then Exit Sub
        休假比例_nud.Value = 沖帳金額_nud.Value / 總數_nud.Value * 100
        休假天數_nud.Value = 可沖天數_nud.Value - (沖帳金額_nud.Value / 平均每天_nud.Value)
    End Sub
    Private Sub 極限設定()
        If 首次開啟 = False Then
        End If
    End Sub
    ''' <summary>
    ''' Toggles the total list, bringing it to the front when shown and sending it back when hidden.
    ''' </summary>
    Private Sub 縮放2_bt_Click(sender As Object, e As EventArgs)
        If 總清單_dgv.Visible = False Then
            總清單_dgv.Visible = True
            總清單_dgv.BringToFront()
        Else
            總清單_dgv.Visible = False
            總清單_dgv.SendToBack()
        End If
    End Sub
End Class
