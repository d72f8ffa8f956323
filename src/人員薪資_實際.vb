' Runs a weekly payroll form: it sets a Monday-to-Sunday date range, labels seven day buttons with
' those dates, fills the group, level, region and year drop-downs, and reloads the staff list
' through Set_使用者清單 whenever the week changes. Every week-navigation handler calls 日期判斷, then
' 星期設定, then Set_使用者清單, so the year and month boxes match the range before the list reloads.
' Events on 清單1_dgv highlight the clicked row, open pickers for group and status cells, save a
' row, and recompute derived pay columns. The SQL_語法_1 helpers and the 下拉清單_2 dialog exchange data
' with this form through shared fields such as dr, PA30–PA33, PPBB and PPAA.
Imports System.Data.SqlClient

Partial Public Class 人員薪資_實際
    Inherits Form

    ''' <summary>
    ''' Rounds the time in X1 to the nearest hour, with half past rounding up, then adds four hours
    ''' and wraps past midnight. For example, "09:45" rounds to 10:00 and becomes "14:00:00", and
    ''' "23:40" becomes "04:00:00". Seconds are ignored, and an hour outside "00" to "23" matches no
    ''' case, so X1 stays unchanged.
    ''' </summary>
    Private Sub Set_時段定點_加四小時()
        Dim X_Hr, X_Min As String
        X_Hr = Microsoft.VisualBasic.Left(X1, 2)
        X_Min = Mid(X1, 4, 2)
        Select Case True
            ' And binds tighter than Or, so each case reads as (hour h with minutes ≥ 30) or (hour
            ' h+1 with minutes < 30). Or and And do not short-circuit, so every CInt runs, and a
            ' non-numeric minute part throws.
            Case X_Hr = "23" And CInt(X_Min) >= 30 Or X_Hr = "00" And CInt(X_Min) < 30
                X1 = "04:00:00"
            Case X_Hr = "00" And CInt(X_Min) >= 30 Or X_Hr = "01" And CInt(X_Min) < 30
                X1 = "05:00:00"
            Case X_Hr = "01" And CInt(X_Min) >= 30 Or X_Hr = "02" And CInt(X_Min) < 30
                X1 = "06:00:00"
            Case X_Hr = "02" And CInt(X_Min) >= 30 Or X_Hr = "03" And CInt(X_Min) < 30
                X1 = "07:00:00"
            Case X_Hr = "03" And CInt(X_Min) >= 30 Or X_Hr = "04" And CInt(X_Min) < 30
                X1 = "08:00:00"
            Case X_Hr = "04" And CInt(X_Min) >= 30 Or X_Hr = "05" And CInt(X_Min) < 30
                X1 = "09:00:00"
            Case X_Hr = "05" And CInt(X_Min) >= 30 Or X_Hr = "06" And CInt(X_Min) < 30
                X1 = "10:00:00"
            Case X_Hr = "06" And CInt(X_Min) >= 30 Or X_Hr = "07" And CInt(X_Min) < 30
                X1 = "11:00:00"
            Case X_Hr = "07" And CInt(X_Min) >= 30 Or X_Hr = "08" And CInt(X_Min) < 30
                X1 = "12:00:00"
            Case X_Hr = "08" And CInt(X_Min) >= 30 Or X_Hr = "09" And CInt(X_Min) < 30
                X1 = "13:00:00"
            Case X_Hr = "09" And CInt(X_Min) >= 30 Or X_Hr = "10" And CInt(X_Min) < 30
                X1 = "14:00:00"
            Case X_Hr = "10" And CInt(X_Min) >= 30 Or X_Hr = "11" And CInt(X_Min) < 30
                X1 = "15:00:00"
            Case X_Hr = "11" And CInt(X_Min) >= 30 Or X_Hr = "12" And CInt(X_Min) < 30
                X1 = "16:00:00"
            Case X_Hr = "12" And CInt(X_Min) >= 30 Or X_Hr = "13" And CInt(X_Min) < 30
                X1 = "17:00:00"
            Case X_Hr = "13" And CInt(X_Min) >= 30 Or X_Hr = "14" And CInt(X_Min) < 30
                X1 = "18:00:00"
            Case X_Hr = "14" And CInt(X_Min) >= 30 Or X_Hr = "15" And CInt(X_Min) < 30
                X1 = "19:00:00"
            Case X_Hr = "15" And CInt(X_Min) >= 30 Or X_Hr = "16" And CInt(X_Min) < 30
                X1 = "20:00:00"
            Case X_Hr = "16" And CInt(X_Min) >= 30 Or X_Hr = "17" And CInt(X_Min) < 30
                X1 = "21:00:00"
            Case X_Hr = "17" And CInt(X_Min) >= 30 Or X_Hr = "18" And CInt(X_Min) < 30
                X1 = "22:00:00"
            Case X_Hr = "18" And CInt(X_Min) >= 30 Or X_Hr = "19" And CInt(X_Min) < 30
                X1 = "23:00:00"
            Case X_Hr = "19" And CInt(X_Min) >= 30 Or X_Hr = "20" And CInt(X_Min) < 30
                X1 = "00:00:00"
            Case X_Hr = "20" And CInt(X_Min) >= 30 Or X_Hr = "21" And CInt(X_Min) < 30
                X1 = "01:00:00"
            Case X_Hr = "21" And CInt(X_Min) >= 30 Or X_Hr = "22" And CInt(X_Min) < 30
                X1 = "02:00:00"
            Case X_Hr = "22" And CInt(X_Min) >= 30 Or X_Hr = "23" And CInt(X_Min) < 30
                X1 = "03:00:00"
        End Select
    End Sub

    Private Sub 時間比對()
        ' Both values are parsed as times on the same day, so no midnight wrap is applied. For
        ' example, "23:50:00" and "00:10:00" give 1420 minutes, not 20.
        Dim ET1 As DateTime = DateTime.ParseExact("[" & 計算(0) & "]", "[HH:mm:ss]", Nothing)
        Dim ET2 As DateTime = DateTime.ParseExact("[" & 計算(1) & "]", "[HH:mm:ss]", Nothing)
        間隔1 = Math.Abs(DateDiff(DateInterval.Minute, ET1, ET2))
    End Sub

    Private Sub 級別清單()
        ' The helper leaves the shared reader dr ready to read. The loop below drains it, and conn
        ' is closed afterward so the next query can reuse the shared connection.
        SQL_語法_1.SQL_考勤級別讀取()
        級別_cb.Items.Clear()
        級別_cb.Items.Add("")
        Do While dr.Read()
            級別_cb.Items.Add(dr("級別"))
        Loop
        conn.Close()
    End Sub

    ''' <summary>
    ''' Holds a blank entry plus two fixed labels from the language table, with no database read.
    ''' </summary>
    Private Sub 地區清單()
        地區_cb.Items.Clear()
        地區_cb.Items.Add("")
        地區_cb.Items.Add(對話框(16))
        地區_cb.Items.Add(對話框(17))
    End Sub

    Private Sub 年分清單()
        ' Unlike the other lists, no blank entry is added, so a year must always be chosen.
        SQL_語法_1.SQL_年分清單()
        年份2_cb.Items.Clear()
        Do While dr.Read()
            年份2_cb.Items.Add(dr("日期"))
        Loop
        conn.Close()
    End Sub

    Private Sub 群組清單()
        SQL_語法_1.SQL_人員薪資表_群組()
        群組_cb.Items.Clear()
        群組1_cb.Items.Clear()
        群組_cb.Items.Add("")
        群組1_cb.Items.Add("")
        ' Each department name goes into both group boxes, so the two lists stay identical.
        Do While dr.Read()
            群組_cb.Items.Add(dr("部門名稱"))
            群組1_cb.Items.Add(dr("部門名稱"))
        Loop
        conn.Close()
    End Sub

    ''' <summary>
    ''' Labels the seven day buttons with the dates from the start date through start+6, so the
    ''' start date must be the Monday of the shown week.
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

    ''' <summary>
    ''' 之前選擇 = -1 marks that no grid row is highlighted yet. 介面 selects the screen code that 語言轉換讀取
    ''' uses to load its text.
    ''' </summary>
    Private Sub 人員薪資_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        WindowState = FormWindowState.Maximized
        AutoScroll = True
        之前選擇 = -1
        介面 = "H611"
        語言轉換讀取()

        首次開啟 = True
        結束日期_dtp.Value = Today
        開始日期_dtp.Value = 結束日期_dtp.Value
        ' Weekday with Sunday first returns 1 for Sunday through 7 for Saturday. Each case moves
        ' the end date forward to the coming Sunday. For example, Wednesday (4) plus 4 days is
        ' Sunday, and a Sunday (1) stays as it is. The start date then becomes the Monday six days
        ' earlier.
        Select Case Weekday(結束日期_dtp.Value, FirstDayOfWeek.Sunday)
            Case 7
                結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(1)
            Case 6
                結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(2)
            Case 5
                結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(3)
            Case 4
                結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(4)
            Case 3
                結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(5)
            Case 2
                結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(6)
        End Select
        開始日期_dtp.Value = 結束日期_dtp.Value.AddDays(-6)
        結束日期_dtp.Value = 開始日期_dtp.Value.AddDays(6)
        本周周一 = 開始日期_dtp.Value
        星期設定()

        ' Only login level "00" gets the button that toggles the full list grid.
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

    ''' <summary>
    ''' Fills the drop-downs before loading the list, so the list load sees the current year, month
    ''' and blank group filter. January maps to index 0.
    ''' </summary>
    Private Sub 人員薪資_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        年分清單()
        年份2_cb.Text = Year(Today)
        月份2_cb.SelectedIndex = Month(Today) - 1
        群組清單()
        ' Index 0 is the blank entry, which leaves the group filter empty.
        If 群組_cb.Items.Count > 1 Then 群組_cb.SelectedIndex = 0
        級別清單()
        地區清單()

        Set_使用者清單()
        首次開啟 = False
        實際工資計算完成 = -1
        ' The form closes itself as soon as the first list load and flag reset finish.
        Me.Close()
    End Sub

    Private Sub 人員薪資_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        清單1_dgv.RowsDefaultCellStyle.Font = New Drawing.Font("微軟正黑體", 7.6!)
    End Sub

    Private Sub 語轉扭_bt_Click(sender As Object, e As EventArgs)
        介面 = "H611"
        語言轉換讀取()
        首次開啟 = False
    End Sub

    Private Sub 人員薪資_Closed(sender As Object, e As EventArgs) Handles Me.Closed
    End Sub

    ''' <summary>
    ''' Restores the previously highlighted row to the theme's plain color, highlights the clicked
    ''' row, and then acts according to the clicked column.
    ''' </summary>
    Private Sub 清單1_dgv_MouseUp(sender As Object, e As MouseEventArgs)
        If 清單1_dgv.SelectedCells.Count > 0 Then
            If 之前選擇 = -1 Then
            Else
                If 深色風格 = False Then
                    清單1_dgv.Rows(之前選擇).DefaultCellStyle.BackColor = Color.White
                Else
                    清單1_dgv.Rows(之前選擇).DefaultCellStyle.BackColor = Color.Black
                End If
            End If

            If 深色風格 = False Then
                清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).DefaultCellStyle.BackColor = Color.LightGreen
                之前選擇 = 清單1_dgv.SelectedCells(0).RowIndex
            Else
                清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).DefaultCellStyle.BackColor = Color.Green
                之前選擇 = 清單1_dgv.SelectedCells(0).RowIndex
            End If

            ' Column 0 uses the group picker only in selection mode. In input mode, the cell is
            ' typed in directly.
            If 清單1_dgv.SelectedCells(0).ColumnIndex = 0 Then
                If 群組選擇_ch.Checked Then
                    群組_cb.Text = 清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(0).Value.ToString
                    Call CB選擇清單(群組_cb, 群組_cb.Text)
                    清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(0).Value = 群組_cb.Text
                End If

            ElseIf 清單1_dgv.SelectedCells(0).ColumnIndex = 11 Then
                Dim 狀態文本 As String = 清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(11).Value.ToString
                Dim I As Integer
                ' Clears the shared option array, fills slots 0 to 4 with status labels, and
                ' leaves NN1 at 4, the last filled index, for the 下拉清單_2 dialog.
                For I = 0 To 3000
                    PPBB(I) = ""
                Next I

                For I = 0 To 4
                    PPBB(I) = 對話框(I)
                    NN1 = I
                Next I

                下拉清單_2.ShowDialog()
                ' An empty PPAA means nothing was chosen, so the original status text is put back.
                If PPAA = "" Then
                    清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(11).Value = 狀態文本
                Else
                    清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(11).Value = PPAA
                End If

            ElseIf 清單1_dgv.SelectedCells(0).ColumnIndex = 49 Then
                ' Column 49 saves the row. The row's group goes into PA30 and PA31, cell 12 into
                ' PA32 and cell 50 into PA33, and the update helper reads them. The group lists
                ' are then reloaded, since the update may have added a new group.
                PA30 = 清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(0).Value
                PA31 = 清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(0).Value
                PA32 = 清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(12).Value
                PA33 = 清單1_dgv.Rows(清單1_dgv.SelectedCells(0).RowIndex).Cells(50).Value
                SQL_語法_1.SQL_人員薪資表_修改()

                Call 群組清單()
                MsgBox(系統語言字典("H509-126-" & 語言))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes every row each time a cell is entered. For example, with cell 12 = 4800, cell 33
    ''' = 3 and cell 34 = 2: cell 31 = 600, cell 32 = 800, cell 29 = 1,800, cell 30 = 1,600, and
    ''' cell 13 is their sum, 3400. Values are formatted with thousands separators and no decimals.
    ''' </summary>
    Private Sub 清單1_dgv_CellEnter(sender As Object, e As DataGridViewCellEventArgs)

        For V1 As Integer = 0 To 清單1_dgv.Rows.Count - 1
            If IsDBNull(清單1_dgv.Rows(V1).Cells(12).Value) Then
            Else
                If 清單1_dgv.Rows(V1).Cells(12).Value.ToString <> "" Then
                    清單1_dgv.Rows(V1).Cells(31).Value = Format(清單1_dgv.Rows(V1).Cells(12).Value / 8, "#,##0")
                    清單1_dgv.Rows(V1).Cells(32).Value = Format(清單1_dgv.Rows(V1).Cells(12).Value / 6, "#,##0")
                    清單1_dgv.Rows(V1).Cells(29).Value = Format((清單1_dgv.Rows(V1).Cells(12).Value / 8) * CLng(清單1_dgv.Rows(V1).Cells(33).Value.ToString), "#,##0")
                    清單1_dgv.Rows(V1).Cells(30).Value = Format((清單1_dgv.Rows(V1).Cells(12).Value / 6) * CLng(清單1_dgv.Rows(V1).Cells(34).Value.ToString), "#,##0")
                    清單1_dgv.Rows(V1).Cells(13).Value = CLng(清單1_dgv.Rows(V1).Cells(29).Value.ToString) + CLng(清單1_dgv.Rows(V1).Cells(30).Value.ToString)
                End If
            End If
            清單1_dgv.Rows(V1).Cells(表頭(30)).Value = 清單1_dgv.Rows(V1).Cells(表頭(25)).Value
            ' Both key columns are stored in upper case, but only when they are not empty.
            If 清單1_dgv.Rows(V1).Cells(0).Value.ToString <> "" Then
                清單1_dgv.Rows(V1).Cells(0).Value = 清單1_dgv.Rows(V1).Cells(0).Value.ToString.ToUpper
            End If
            If 清單1_dgv.Rows(V1).Cells(1).Value.ToString <> "" Then
                清單1_dgv.Rows(V1).Cells(1).Value = 清單1_dgv.Rows(V1).Cells(1).Value.ToString.ToUpper
            End If
        Next

    End Sub

    ''' <summary>
    ''' Moves back one week. The end date is computed from the old start before the start date
    ''' changes. For example, start Monday the 8th gives end Sunday the 7th and start Monday the
    ''' 1st.
    ''' </summary>
    Private Sub DA1_bt_Click(sender As Object, e As EventArgs)
        結束日期_dtp.Value = 開始日期_dtp.Value.AddDays(-1)
        開始日期_dtp.Value = 開始日期_dtp.Value.AddDays(-7)
        Call 日期判斷()
        Call 星期設定()
        Call Set_使用者清單()
    End Sub

    ''' <summary>
    ''' Returns to the current Monday-to-Sunday week using the same rule as the form load.
    ''' </summary>
    Private Sub DA2_bt_Click(sender As Object, e As EventArgs)
        結束日期_dtp.Value = Today
        開始日期_dtp.Value = 結束日期_dtp.Value
        Select Case Weekday(結束日期_dtp.Value, FirstDayOfWeek.Sunday)
            Case 7
                結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(1)
            Case 6
                結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(2)
            Case 5
                結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(3)
            Case 4
                結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(4)
            Case 3
                結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(5)
            Case 2
                結束日期_dtp.Value = 結束日期_dtp.Value.AddDays(6)
        End Select
        開始日期_dtp.Value = 結束日期_dtp.Value.AddDays(-6)
        結束日期_dtp.Value = 開始日期_dtp.Value.AddDays(6)
        Call 日期判斷()
        Call 星期設定()
        Call Set_使用者清單()
    End Sub

    ''' <summary>
    ''' Moves forward one week. The end is set to start+13 first, because the start date is still
    ''' the old Monday at that point.
    ''' </summary>
    Private Sub DA3_bt_Click(sender As Object, e As EventArgs)
        結束日期_dtp.Value = 開始日期_dtp.Value.AddDays(13)
        開始日期_dtp.Value = 開始日期_dtp.Value.AddDays(7)
        Call 日期判斷()
        Call 星期設定()
        Call Set_使用者清單()
    End Sub

    Private Sub 重新讀取_bt_Click(sender As Object, e As EventArgs) Handles 重新讀取_bt.Click
        Call 日期判斷()
        Call 星期設定()
        Call Set_使用者清單()
    End Sub

    ''' <summary>
    ''' Keeps the year and month boxes in step with the shown week. When the week spans two years,
    ''' PA17 and PA18 first get the two years. The month test then replaces them with the two
    ''' months, because December and January always differ. In that case, the boxes fall back to
    ''' today's year and month.
    ''' </summary>
    Private Sub 日期判斷()
        If Microsoft.VisualBasic.Left(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 4) <> Microsoft.VisualBasic.Left(Format(結束日期_dtp.Value, "yyyy/MM/dd"), 4) Then
            PA17 = Microsoft.VisualBasic.Left(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 4)
            PA18 = Microsoft.VisualBasic.Left(Format(結束日期_dtp.Value, "yyyy/MM/dd"), 4)
            年份2_cb.Text = Microsoft.VisualBasic.Left(Format(Today, "yyyy/MM/dd"), 4)
        Else
            If Microsoft.VisualBasic.Left(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 4) <> 年份2_cb.Text Then
                年份2_cb.Text = Microsoft.VisualBasic.Left(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 4)
            End If
        End If

        If Mid(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 6, 2) <> Mid(Format(結束日期_dtp.Value, "yyyy/MM/dd"), 6, 2) Then
            PA17 = Mid(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 6, 2)
            PA18 = Mid(Format(結束日期_dtp.Value, "yyyy/MM/dd"), 6, 2)
            月份2_cb.Text = Mid(Format(Today, "yyyy/MM/dd"), 6, 2)

        Else
            If Mid(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 6, 2) <> 月份2_cb.Text Then
                月份2_cb.Text = Mid(Format(開始日期_dtp.Value, "yyyy/MM/dd"), 6, 2)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Makes the two group modes mutually exclusive. Input mode makes column 0 editable, and
    ''' selection mode makes it read-only so that it is set through the picker.
    ''' </summary>
    Private Sub 群組輸入_ch_CheckedChanged(sender As Object, e As EventArgs)
        群組輸入_ch.Checked = True
        群組選擇_ch.Checked = False
        清單1_dgv.Columns(0).ReadOnly = False
    End Sub

    Private Sub 群組選擇_ch_CheckedChanged(sender As Object, e As EventArgs)
        群組輸入_ch.Checked = False
        群組選擇_ch.Checked = True
        清單1_dgv.Columns(0).ReadOnly = True
    End Sub

    ''' <summary>
    ''' Opens the settings panel only when group "HARIAN GROUP" is selected, and centres it on the
    ''' form. For example, a 1200×800 form and a 400×300 panel place it at (400, 250). A second
    ''' click hides the panel.
    ''' </summary>
    Private Sub 設定_bt_Click(sender As Object, e As EventArgs)
        Dim WW As Integer = Me.Size.Width
        Dim HH As Integer = Me.Size.Height
        Dim WW1 As Integer = 視窗3_pl.Width
        Dim HH1 As Integer = 視窗3_pl.Height
        首次開啟 = False

        If 視窗3_pl.Visible = False Then
            If 群組1_cb.Text <> "HARIAN GROUP" Then
                MsgBox(系統語言字典("H611-110-" & 語言))
                Exit Sub
            End If
            視窗3_pl.Location = New Point((WW - WW1) / 2, (HH - HH1) / 2)
            視窗3_pl.Visible = True
            視窗3_pl.BringToFront()
            Call 極限設定()
        Else
            視窗3_pl.Visible = False
        End If
    End Sub

    Private Sub 加班_nud_ValueChanged(sender As Object, e As EventArgs)
        Call 極限設定()
    End Sub

    ''' <summary>
    ''' For example, with 沖帳金額 = 500 and 總數 = 2000 the ratio is 25. With 可沖天數 = 10 and 平均每天 = 100,
    ''' the remaining days are 10 − 5 = 5.
    ''' </summary>
    Private Sub 沖帳金額_nud_ValueChanged(sender As Object, e As EventArgs)
        ' Both rates divide by a box that may still be zero; nothing is set until both are filled.
        If 總數_nud.Value = 0 Or 平均每天_nud.Value = 0 Then Exit Sub
        休假比例_nud.Value = 沖帳金額_nud.Value / 總數_nud.Value * 100
        休假天數_nud.Value = 可沖天數_nud.Value - 沖帳金額_nud.Value / 平均每天_nud.Value
    End Sub

    Private Sub 極限設定()
        ' Value-change events fired while the form is first being set up return here without doing
        ' anything.
        If 首次開啟 = True Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Shows the full list grid and brings it to the front, or hides it and sends it behind the
    ''' other controls.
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
