' Loads one month's attendance rows for the chosen year, month and region into 總清單_dgv, then
' rebuilds each row's shift times and daily hours from its raw punches. For each row, the
' non-empty punches in 第一 to 第六 are packed in order. The punch count and the spans that 時間比對
' measures between punches then decide which of the six slots 表頭(10) to 表頭(15) each punch fills,
' with fixed 12:00, 13:00, 17:00 and 18:00 boundaries filling the gaps. Set_時段定點 and its variants
' adjust one time at a time through the shared X1, and 時間比對 turns 計算(0) and 計算(1) into 間隔1. The
' filled slot pairs are then summed into the row's hours text in 表頭(16) and into the running total
' 總時.
Partial Public Class 人員薪資_實際
    Inherits Form

    ''' <summary>
    ''' Call this once the year, month and region combo boxes hold their selection. 表頭 supplies the
    ''' column names used throughout: 表頭(4) to 表頭(9) hold copies of the punches, 表頭(10) to 表頭(15)
    ''' the adjusted slots, 表頭(16) the hours text, and 表頭(17) and 表頭(18) the check columns.
    ''' </summary>
    Private Sub Set_總清單()
        Dim ds As New DataSet
        總清單_dgv.DataSource = Nothing
        ds.Clear()                          '清除記憶
        總清單_dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        總清單_dgv.ColumnHeadersHeight = 25       '設定表頭高
        總清單_dgv.AllowUserToAddRows = False
        總清單_dgv.RowTemplate.Height = 25        '設定整列高
        ' PA2, PA3 and PA25 are set just before SQL_考勤總明細, and PA25 is emptied right after it, so
        ' the region value only applies during that call. PA25 receives the combo box's index
        ' number, not the region text.
        PA2 = 年份2_cb.Text
        PA3 = 月份2_cb.Text
        PA25 = 地區_cb.SelectedIndex
        SQL_考勤總明細()
        PA25 = ""
        ' The fill uses the shared da after SQL_考勤總明細 has run, and the shared conn is closed once
        ' the table is bound.
        da.Fill(ds)
        總清單_dgv.DataSource = ds.Tables(0)
        conn.Close() '關閉
        總清單_dgv.Columns(表頭(17)).FillWeight = 70
        總清單_dgv.Columns(表頭(18)).FillWeight = 70

        總清單_dgv.Columns("第一").Visible = False
        總清單_dgv.Columns("第二").Visible = False
        總清單_dgv.Columns("第三").Visible = False
        總清單_dgv.Columns("第四").Visible = False
        總清單_dgv.Columns("第五").Visible = False
        總清單_dgv.Columns("第六").Visible = False
        ' Hide the raw punch columns 第一 to 第六 above and their copies in 表頭(4) to 表頭(9). Only the
        ' adjusted slots stay on show, and they are made visible at the end.
        For j = 4 To 9
            總清單_dgv.Columns(表頭(j)).Visible = False
        Next

        總時 = 0

        ' Rows.Count includes no blank row because AllowUserToAddRows is turned off above. A
        ' new-row placeholder would hold Nothing, and the .Value.ToString calls below would throw
        ' on it.
        For I = 0 To 總清單_dgv.Rows.Count - 1 Step 1

            ' Checking 工人_ch forces 表頭(17) to True on every row. Otherwise only a DBNull is
            ' replaced by False, so stored True values survive. Either way the cell ends up
            ' Boolean, which the = False tests in the hours step rely on.
            If 工人_ch.Checked = True Then
                總清單_dgv.Rows(I).Cells(表頭(17)).Value = True
            Else
                If IsDBNull(總清單_dgv.Rows(I).Cells(表頭(17)).Value) = True Then
                    總清單_dgv.Rows(I).Cells(表頭(17)).Value = False
                End If
            End If
            ' 表頭(18) gets the same DBNull-to-False treatment but is not read again in this method.
            If IsDBNull(總清單_dgv.Rows(I).Cells(表頭(18)).Value) = True Then
                總清單_dgv.Rows(I).Cells(表頭(18)).Value = False
            End If

            ' The MGB text picks one of 對話框(0) to 對話框(6) for 表頭(2), from 星期一 at index 0 through
            ' 星期日 at index 6. Any other text, including a DBNull that ToString turns into "",
            ' leaves 表頭(2) as it was loaded.
            If 總清單_dgv.Rows(I).Cells("MGB").Value.ToString = "星期一" Then
                總清單_dgv.Rows(I).Cells(表頭(2)).Value = 對話框(0)
            ElseIf 總清單_dgv.Rows(I).Cells("MGB").Value.ToString = "星期二" Then
                總清單_dgv.Rows(I).Cells(表頭(2)).Value = 對話框(1)
            ElseIf 總清單_dgv.Rows(I).Cells("MGB").Value.ToString = "星期三" Then
                總清單_dgv.Rows(I).Cells(表頭(2)).Value = 對話框(2)
            ElseIf 總清單_dgv.Rows(I).Cells("MGB").Value.ToString = "星期四" Then
                總清單_dgv.Rows(I).Cells(表頭(2)).Value = 對話框(3)
            ElseIf 總清單_dgv.Rows(I).Cells("MGB").Value.ToString = "星期五" Then
                總清單_dgv.Rows(I).Cells(表頭(2)).Value = 對話框(4)
            ElseIf 總清單_dgv.Rows(I).Cells("MGB").Value.ToString = "星期六" Then
                總清單_dgv.Rows(I).Cells(表頭(2)).Value = 對話框(5)
            ElseIf 總清單_dgv.Rows(I).Cells("MGB").Value.ToString = "星期日" Then
                總清單_dgv.Rows(I).Cells(表頭(2)).Value = 對話框(6)
            End If

            '清空時段T
            Dim 時段T = New String(6) {}
            ' no starts at 1, so slot 0 of 時段T is never used. The non-empty punches from 第一 to 第六
            ' are packed in order from 時段T(1) onward. Example: 第一 empty, 第二 "08:00" and 第三 "17:00"
            ' give 時段T(1) = "08:00" and 時段T(2) = "17:00".
            Dim no As Integer = 1

            ' Each row starts with all seven entries empty, so a punch from the previous row can't
            ' carry over into a slot this row leaves unfilled.
            For XA = 0 To 6 Step 1
                時段T(XA) = ""
            Next

            ' A DBNull punch gives "" from ToString and is skipped like an empty one, so gaps
            ' between punches close up.
            If 總清單_dgv.Rows(I).Cells("第一").Value.ToString <> "" Then 時段T(no) = 總清單_dgv.Rows(I).Cells("第一").Value.ToString : no += 1
            If 總清單_dgv.Rows(I).Cells("第二").Value.ToString <> "" Then 時段T(no) = 總清單_dgv.Rows(I).Cells("第二").Value.ToString : no += 1
            If 總清單_dgv.Rows(I).Cells("第三").Value.ToString <> "" Then 時段T(no) = 總清單_dgv.Rows(I).Cells("第三").Value.ToString : no += 1
            If 總清單_dgv.Rows(I).Cells("第四").Value.ToString <> "" Then 時段T(no) = 總清單_dgv.Rows(I).Cells("第四").Value.ToString : no += 1
            If 總清單_dgv.Rows(I).Cells("第五").Value.ToString <> "" Then 時段T(no) = 總清單_dgv.Rows(I).Cells("第五").Value.ToString : no += 1
            If 總清單_dgv.Rows(I).Cells("第六").Value.ToString <> "" Then 時段T(no) = 總清單_dgv.Rows(I).Cells("第六").Value.ToString : no += 1

            時段(1) = 時段T(1)
            時段(2) = 時段T(2)
            時段(3) = 時段T(3)
            時段(4) = 時段T(4)
            時段(5) = 時段T(5)
            時段(6) = 時段T(6)

            ' Blank 表頭(4) to 表頭(16) before filling. Every slot this row's branch does not set then
            ' reads "" in the hours step below, instead of the value loaded by the query.
            For J = 4 To 16
                總清單_dgv.Rows(I).Cells(表頭(J)).Value = ""
            Next

            ' Because the punches are packed, these conditions amount to the punch count, 0 to 6.
            ' A row with no punches skips the rest of the loop body and keeps an empty hours cell.
            If 時段(1) = "" And 時段(2) = "" And 時段(3) = "" And 時段(4) = "" And 時段(5) = "" And 時段(6) = "" Then
                Continue For

            ElseIf 時段(1) <> "" And 時段(2) = "" And 時段(3) = "" And 時段(4) = "" And 時段(5) = "" And 時段(6) = "" Then

                ' A single punch fills only the first slot. With no end time, none of the hours
                ' cases below match, and 表頭(16) stays empty.
                X1 = 時段(1)
                ' Set_時段定點 works in place: the raw time goes in through X1 and the adjusted time
                ' is read back from X1. X1 must therefore be reloaded before every call.
                Set_時段定點()
                總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

            ElseIf 時段(1) <> "" And 時段(2) <> "" And 時段(3) = "" And 時段(4) = "" And 時段(5) = "" And 時段(6) = "" Then
                ' Two punches: measure from the first to the second. 計算(0) and 計算(1) feed 時間比對,
                ' which leaves the span in 間隔1. Read it as minutes, since it is divided by 60 into
                ' hours later; 660 is 11 hours and 320 is 5 hours 20.
                X1 = 時段(1)
                Set_時段定點()
                計算(0) = X1
                X1 = 時段(2)
                Set_時段定點()
                計算(1) = X1
                時間比對()

                ' At 660 or more, the second punch becomes the day's end in 表頭(15), and the fixed
                ' 12:00, 13:00, 17:00 and 18:00 fill the middle. That gives three spans: first
                ' punch to 12:00, 13:00 to 17:00, and 18:00 to the second punch.
                If 間隔1 >= 660 Then

                    X1 = 時段(1)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

                    X1 = 時段(2)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(15)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(9)).Value = 時段(2)

                    總清單_dgv.Rows(I).Cells(表頭(11)).Value = "12:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(5)).Value = "12:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(12)).Value = "13:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(6)).Value = "13:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(13)).Value = "17:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(7)).Value = "17:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(14)).Value = "18:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(8)).Value = "18:00:00"

                ElseIf 間隔1 < 660 And 間隔1 >= 320 Then
                    ' Between 320 and 659, the second punch closes the afternoon slot 表頭(13), with
                    ' 12:00 and 13:00 as the break. The row gets two spans and no evening pair.
                    X1 = 時段(1)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

                    X1 = 時段(2)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(13)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(7)).Value = 時段(2)

                    總清單_dgv.Rows(I).Cells(表頭(11)).Value = "12:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(5)).Value = "12:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(12)).Value = "13:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(6)).Value = "13:00:00"

                ElseIf 間隔1 < 320 Then

                    X1 = 時段(1)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)


                    ' Under 320, the second slot is not the second punch. Set_時段定點_加四小時 derives
                    ' 表頭(11) from the first punch, while the copy in 表頭(5) keeps the real second
                    ' punch.
                    X1 = 時段(1)
                    Set_時段定點_加四小時()
                    總清單_dgv.Rows(I).Cells(表頭(11)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(5)).Value = 時段(2)
                End If

            ElseIf 時段(1) <> "" And 時段(2) <> "" And 時段(3) <> "" And 時段(4) = "" And 時段(5) = "" And 時段(6) = "" Then

                ' Three punches: first measure the span from the first punch to the third.
                X1 = 時段(1)
                Set_時段定點()
                計算(0) = X1
                X1 = 時段(3)
                Set_時段定點()
                計算(1) = X1
                時間比對()

                ' With 660 or more overall, 間隔1 is remeasured from the first punch to the second.
                ' The outer ElseIf chain is already settled, so this overwrite only steers the
                ' inner choice.
                If 間隔1 >= 660 Then

                    X1 = 時段(1)
                    Set_時段定點()
                    計算(0) = X1
                    X1 = 時段(2)
                    Set_時段定點()
                    計算(1) = X1
                    時間比對()

                    If 間隔1 <= 320 Then

                        ' A second punch no more than 320 after the first is kept as the morning
                        ' end in 表頭(11). The afternoon and evening use fixed 13:00, 17:00 and
                        ' 18:00, with the third punch as the day's end.
                        X1 = 時段(1)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

                        X1 = 時段(2)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(11)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(5)).Value = 時段(2)

                        X1 = 時段(3)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(15)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(9)).Value = 時段(3)

                        總清單_dgv.Rows(I).Cells(表頭(12)).Value = "13:00:00"
                        總清單_dgv.Rows(I).Cells(表頭(6)).Value = "13:00:00"
                        總清單_dgv.Rows(I).Cells(表頭(13)).Value = "17:00:00"
                        總清單_dgv.Rows(I).Cells(表頭(7)).Value = "17:00:00"
                        總清單_dgv.Rows(I).Cells(表頭(14)).Value = "18:00:00"
                        總清單_dgv.Rows(I).Cells(表頭(8)).Value = "18:00:00"

                    ElseIf 間隔1 > 320 Then

                        ' Over 320, the second punch is left out of the slots. The day runs from
                        ' the first punch to the third with all four fixed boundaries, as in the
                        ' two-punch case at 660.
                        X1 = 時段(1)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

                        X1 = 時段(3)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(15)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(9)).Value = 時段(3)

                        總清單_dgv.Rows(I).Cells(表頭(11)).Value = "12:00:00"
                        總清單_dgv.Rows(I).Cells(表頭(5)).Value = "12:00:00"
                        總清單_dgv.Rows(I).Cells(表頭(12)).Value = "13:00:00"
                        總清單_dgv.Rows(I).Cells(表頭(6)).Value = "13:00:00"
                        總清單_dgv.Rows(I).Cells(表頭(13)).Value = "17:00:00"
                        總清單_dgv.Rows(I).Cells(表頭(7)).Value = "17:00:00"
                        總清單_dgv.Rows(I).Cells(表頭(14)).Value = "18:00:00"
                        總清單_dgv.Rows(I).Cells(表頭(8)).Value = "18:00:00"

                    End If

                ElseIf 間隔1 > 320 And 間隔1 < 620 Then

                    ' From 321 to 619, the middle punch is left out, and the third punch ends the
                    ' afternoon in 表頭(13), with the fixed 12:00 to 13:00 break.
                    X1 = 時段(1)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

                    X1 = 時段(3)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(13)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(7)).Value = 時段(3)

                    總清單_dgv.Rows(I).Cells(表頭(11)).Value = "12:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(5)).Value = "12:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(12)).Value = "13:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(6)).Value = "13:00:00"

                ElseIf 間隔1 >= 320 Then

                    ' Only a span of exactly 320, or one from 620 to 659, reaches here, since the
                    ' branches above take everything else at 320 or more; for example, 間隔1 = 630
                    ' lands here. The gap between the second and third punch is measured next.
                    X1 = 時段(2)
                    Set_時段定點()
                    計算(0) = X1
                    X1 = 時段(3)
                    Set_時段定點()
                    計算(1) = X1
                    時間比對()

                    If 間隔1 >= 80 Then

                        ' With a gap of 80 or more, the second punch closes the morning. The
                        ' afternoon start 表頭(12) and its copy 表頭(6) both get the value
                        ' Set_時段定點_加一小時 derives from the second punch, and the third punch ends
                        ' the afternoon.
                        X1 = 時段(1)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

                        X1 = 時段(2)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(11)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(5)).Value = 時段(2)

                        X1 = 時段(3)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(13)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(7)).Value = 時段(3)

                        X1 = 時段(2)
                        Set_時段定點_加一小時()
                        總清單_dgv.Rows(I).Cells(表頭(12)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(6)).Value = X1
                    Else

                        ' With a shorter gap, the third punch becomes the afternoon start 表頭(12)
                        ' and 表頭(13) stays empty, so this row matches none of the hours cases
                        ' below.
                        X1 = 時段(1)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

                        X1 = 時段(2)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(11)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(5)).Value = 時段(2)

                        X1 = 時段(3)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(12)).Value = X1
                    End If

                Else

                    ' Under 320 overall, the three punches fill the first three slots in order.
                    ' Again 表頭(13) stays empty and no hours are computed.
                    X1 = 時段(1)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

                    X1 = 時段(2)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(11)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(5)).Value = 時段(2)

                    X1 = 時段(3)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(12)).Value = X1

                End If

            ElseIf 時段(1) <> "" And 時段(2) <> "" And 時段(3) <> "" And 時段(4) <> "" And 時段(5) = "" And 時段(6) = "" Then

                ' Four punches: the span from the first punch to the fourth decides whether the
                ' day reaches into the evening.
                X1 = 時段(1)
                Set_時段定點()
                計算(0) = X1
                X1 = 時段(4) 'FF2
                Set_時段定點()
                計算(1) = X1
                時間比對()

                If 間隔1 >= 660 Then

                    ' At 660 or more, the fourth punch becomes the day's end in 表頭(15), and fixed
                    ' 17:00 and 18:00 fill the evening break, giving three spans.
                    X1 = 時段(1)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

                    X1 = 時段(2)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(11)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(5)).Value = 時段(2)

                    X1 = 時段(3)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(12)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(6)).Value = 時段(3)

                    X1 = 時段(4)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(15)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(9)).Value = 時段(4)

                    總清單_dgv.Rows(I).Cells(表頭(13)).Value = "17:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(7)).Value = "17:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(14)).Value = "18:00:00"
                    總清單_dgv.Rows(I).Cells(表頭(8)).Value = "18:00:00"

                Else

                    ' Under 660, the four punches map one to one onto the morning and afternoon
                    ' pairs, giving two spans.
                    X1 = 時段(1)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

                    X1 = 時段(2)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(11)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(5)).Value = 時段(2)

                    X1 = 時段(3)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(12)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(6)).Value = 時段(3)

                    X1 = 時段(4) 'FF2
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(13)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(7)).Value = 時段(4)

                End If

            ElseIf 時段(1) <> "" And 時段(2) <> "" And 時段(3) <> "" And 時段(4) <> "" And 時段(5) <> "" And 時段(6) = "" Then
                ' Five punches: measure the span from the first punch to the fifth, then, at 660
                ' or more, the gap between the fourth and fifth.
                X1 = 時段(1)
                Set_時段定點()
                計算(0) = X1
                X1 = 時段(5)
                Set_時段定點()
                計算(1) = X1
                時間比對()

                If 間隔1 >= 660 Then

                    X1 = 時段(4)
                    Set_時段定點()
                    計算(0) = X1
                    X1 = 時段(5)
                    Set_時段定點()
                    計算(1) = X1
                    時間比對()

                    If 間隔1 >= 80 Then

                        ' With a gap of 80 or more, the fifth punch becomes the day's end. The
                        ' evening start 表頭(14) and its copy 表頭(8) both take the value
                        ' Set_時段定點_減一小時 derives from the fifth punch, so the evening pair is built
                        ' from that one punch.
                        X1 = 時段(1)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

                        X1 = 時段(2)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(11)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(5)).Value = 時段(2)

                        X1 = 時段(3)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(12)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(6)).Value = 時段(3)

                        X1 = 時段(4)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(13)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(7)).Value = 時段(4)

                        X1 = 時段(5)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(15)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(9)).Value = 時段(5)

                        X1 = 時段(5)
                        Set_時段定點_減一小時()
                        總清單_dgv.Rows(I).Cells(表頭(14)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(8)).Value = X1

                    Else

                        ' With a shorter gap, the five punches fill 表頭(10) to 表頭(14) in order and
                        ' 表頭(15) stays empty, which matches none of the hours cases.
                        X1 = 時段(1)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

                        X1 = 時段(2)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(11)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(5)).Value = 時段(2)

                        X1 = 時段(3)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(12)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(6)).Value = 時段(3)

                        X1 = 時段(4)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(13)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(7)).Value = 時段(4)

                        X1 = 時段(5)
                        Set_時段定點()
                        總清單_dgv.Rows(I).Cells(表頭(14)).Value = X1
                        總清單_dgv.Rows(I).Cells(表頭(8)).Value = 時段(5)

                    End If

                Else

                    ' Under 660 overall, the same in-order fill applies, again leaving 表頭(15)
                    ' empty and the hours cell blank.
                    X1 = 時段(1)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

                    X1 = 時段(2)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(11)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(5)).Value = 時段(2)

                    X1 = 時段(3)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(12)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(6)).Value = 時段(3)

                    X1 = 時段(4)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(13)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(7)).Value = 時段(4)

                    X1 = 時段(5)
                    Set_時段定點()
                    總清單_dgv.Rows(I).Cells(表頭(14)).Value = X1
                    總清單_dgv.Rows(I).Cells(表頭(8)).Value = 時段(5)

                End If

            ElseIf 時段(1) <> "" And 時段(2) <> "" And 時段(3) <> "" And 時段(4) <> "" And 時段(5) <> "" And 時段(6) <> "" Then
                'FF1
                X1 = 時段(1)
                ' Six punches fill the six slots one to one, with no span checks.
                Set_時段定點()
                總清單_dgv.Rows(I).Cells(表頭(10)).Value = X1
                總清單_dgv.Rows(I).Cells(表頭(4)).Value = 時段(1)

                X1 = 時段(2)
                Set_時段定點()
                總清單_dgv.Rows(I).Cells(表頭(11)).Value = X1
                總清單_dgv.Rows(I).Cells(表頭(5)).Value = 時段(2)

                X1 = 時段(3)
                Set_時段定點()
                總清單_dgv.Rows(I).Cells(表頭(12)).Value = X1
                總清單_dgv.Rows(I).Cells(表頭(6)).Value = 時段(3)

                X1 = 時段(4)
                Set_時段定點()
                總清單_dgv.Rows(I).Cells(表頭(13)).Value = X1
                總清單_dgv.Rows(I).Cells(表頭(7)).Value = 時段(4)

                X1 = 時段(5)
                Set_時段定點()
                總清單_dgv.Rows(I).Cells(表頭(14)).Value = X1
                總清單_dgv.Rows(I).Cells(表頭(8)).Value = 時段(5)

                X1 = 時段(6)
                Set_時段定點()
                總清單_dgv.Rows(I).Cells(表頭(15)).Value = X1
                總清單_dgv.Rows(I).Cells(表頭(9)).Value = 時段(6)
            End If

            時長 = 0

            ' Hours come from the adjusted slots only, pairing 10 with 11, 12 with 13, and 14 with
            ' 15. Just three filled patterns are recognised: one pair, two pairs or all three. Any
            ' other pattern leaves 表頭(16) empty and adds nothing to 總時.
            If 總清單_dgv.Rows(I).Cells(表頭(10)).Value.ToString <> "" And 總清單_dgv.Rows(I).Cells(表頭(11)).Value.ToString <> "" And 總清單_dgv.Rows(I).Cells(表頭(12)).Value.ToString = "" And 總清單_dgv.Rows(I).Cells(表頭(13)).Value.ToString = "" And 總清單_dgv.Rows(I).Cells(表頭(14)).Value.ToString = "" And 總清單_dgv.Rows(I).Cells(表頭(15)).Value.ToString = "" Then
                計算(0) = 總清單_dgv.Rows(I).Cells(表頭(10)).Value.ToString
                計算(1) = 總清單_dgv.Rows(I).Cells(表頭(11)).Value.ToString
                時間比對()
                時長 += 間隔1 / 60
                總時 += 時長

                ' For one pair, 總時 takes 時長 before the check, so a span over 8 hours counts in the
                ' total even though no text is written. For example, 間隔1 = 480 gives 時長 8 and the
                ' text "08 H 00 M".
                If 時長 <= 8 Then

                    總清單_dgv.Rows(I).Cells(表頭(16)).Value = "0" & 時長 & " H 00 M"

                End If
            ElseIf 總清單_dgv.Rows(I).Cells(表頭(10)).Value.ToString <> "" And 總清單_dgv.Rows(I).Cells(表頭(11)).Value.ToString <> "" And 總清單_dgv.Rows(I).Cells(表頭(12)).Value.ToString <> "" And 總清單_dgv.Rows(I).Cells(表頭(13)).Value.ToString <> "" And 總清單_dgv.Rows(I).Cells(表頭(14)).Value.ToString = "" And 總清單_dgv.Rows(I).Cells(表頭(15)).Value.ToString = "" Then

                計算(0) = 總清單_dgv.Rows(I).Cells(表頭(10)).Value.ToString
                計算(1) = 總清單_dgv.Rows(I).Cells(表頭(11)).Value.ToString
                時間比對()
                時長 += 間隔1 / 60
                計算(0) = 總清單_dgv.Rows(I).Cells(表頭(12)).Value.ToString
                計算(1) = 總清單_dgv.Rows(I).Cells(表頭(13)).Value.ToString
                時間比對()
                時長 += 間隔1 / 60

                ' For two pairs, spans of 240 and 300 give 時長 9. Over 8 hours, the text depends on
                ' 表頭(17).
                If 時長 <= 8 Then

                    總清單_dgv.Rows(I).Cells(表頭(16)).Value = "0" & 時長 & " H 00 M"
                    總時 += 時長

                Else
                        ' An unchecked 表頭(17) caps the displayed hours at "08 H 00 M", while 總時
                        ' still receives the full 時長. A checked row shows the real hours, padded
                        ' with a leading 0 only below 10.
                        If 總清單_dgv.Rows(I).Cells(表頭(17)).Value = False Then

                            總清單_dgv.Rows(I).Cells(表頭(16)).Value = "08 H 00 M"
                            總時 += 時長
                        Else
                            If 時長 < 10 Then

                                總清單_dgv.Rows(I).Cells(表頭(16)).Value = "0" & 時長 & " H 00 M"
                                總時 += 時長
                            Else

                                總清單_dgv.Rows(I).Cells(表頭(16)).Value = 時長 & " H 00 M"
                                總時 += 時長
                            End If
                    End If
                End If

            ElseIf 總清單_dgv.Rows(I).Cells(表頭(10)).Value.ToString <> "" And 總清單_dgv.Rows(I).Cells(表頭(11)).Value.ToString <> "" And 總清單_dgv.Rows(I).Cells(表頭(12)).Value.ToString <> "" And 總清單_dgv.Rows(I).Cells(表頭(13)).Value.ToString <> "" And 總清單_dgv.Rows(I).Cells(表頭(14)).Value.ToString <> "" And 總清單_dgv.Rows(I).Cells(表頭(15)).Value.ToString <> "" Then

                計算(0) = 總清單_dgv.Rows(I).Cells(表頭(10)).Value.ToString
                計算(1) = 總清單_dgv.Rows(I).Cells(表頭(11)).Value.ToString
                時間比對()
                時長 += 間隔1 / 60
                計算(0) = 總清單_dgv.Rows(I).Cells(表頭(12)).Value.ToString
                計算(1) = 總清單_dgv.Rows(I).Cells(表頭(13)).Value.ToString
                時間比對()
                時長 += 間隔1 / 60
                計算(0) = 總清單_dgv.Rows(I).Cells(表頭(14)).Value.ToString
                計算(1) = 總清單_dgv.Rows(I).Cells(表頭(15)).Value.ToString
                時間比對()
                時長 += 間隔1 / 60
                ' Three pairs follow the same display and total rules as two pairs. For example, 4
                ' + 4 + 3 hours gives 時長 11, shown as "08 H 00 M" unless 表頭(17) is checked, in
                ' which case it shows "11 H 00 M"; 總時 gets 11 either way.
                If 時長 <= 8 Then

                    總清單_dgv.Rows(I).Cells(表頭(16)).Value = "0" & 時長 & " H 00 M"
                    總時 += 時長
                Else
                        If 總清單_dgv.Rows(I).Cells(表頭(17)).Value = False Then

                            總清單_dgv.Rows(I).Cells(表頭(16)).Value = "08 H 00 M"
                            總時 += 時長
                        Else
                            If 時長 < 10 Then

                                總清單_dgv.Rows(I).Cells(表頭(16)).Value = "0" & 時長 & " H 00 M"
                                總時 += 時長
                            Else

                                總清單_dgv.Rows(I).Cells(表頭(16)).Value = 時長 & " H 00 M"
                                總時 += 時長
                            End If
                    End If
                End If
            End If

        Next

        ' These columns are addressed by position 10 to 15, not through 表頭, so they are the grid's
        ' 11th to 16th columns in the bound table's order.
        For I = 10 To 15
            總清單_dgv.Columns(I).Visible = True
        Next

    End Sub

End Class
