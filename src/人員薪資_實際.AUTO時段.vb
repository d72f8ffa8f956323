' Fills the computed hour and pay columns of 清單1_dgv and the one summary row of 合計_dgv. For each
' row, seven start/end column pairs (15/16 through 27/28) are each passed through the shared field
' X1 and Set_時段定點, stored in 計算(0) and 計算(1), and measured by 時間比對. The code then reads that
' result from 間隔1 as minutes. Each interval loses a break, is split into at most 8 regular hours
' plus overtime, and is written to columns 35 to 48. Row totals, pay from column 12, a serial
' number and per-pair counts follow, and the summary row is accumulated and then formatted with
' thousand separators.
Partial Public Class 人員薪資_實際
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Summary cells 13, 29, 30 and 33 to 48 are added to with += and never reset here, so they
    ''' must hold their starting values before the call. Every cell read with .Value.ToString must
    ''' be non-Nothing, or the call throws.
    ''' </summary>
    Private Sub AUTO時段()
        'AUTO時段
        Dim 此比數1, 此比數2 As Long
        Dim 此比數3, 此比數4, 此比數5, 此比數6, 此比數7 As Long

        ' 時數 and 超時_1 serve the first pair and 時數_1 the second. 時數_2 and 超時 are reused for pairs
        ' three to seven. Each is reassigned before use, so nothing carries over between pairs or
        ' rows.
        Dim 時數, 時數_1, 超時_1, 超時, 時數_2 As Integer

        ' Each row is finished completely, including summary accumulation, before the next one. An
        ' empty grid skips the loop, so the counts are 0 and the summary cells are only
        ' reformatted.
        For i As Integer = 0 To 清單1_dgv.Rows.Count - 1

            ' The pair is measured only when both start (15) and end (16) are filled. Otherwise
            ' cells 35 and 36 become empty strings, which the later sections treat as 0 or skip.
            If 清單1_dgv.Rows(i).Cells(15).Value.ToString <> "" And 清單1_dgv.Rows(i).Cells(16).Value.ToString <> "" Then
                ' Set_時段定點 takes no argument. The code loads the raw cell text into X1, calls it,
                ' and copies X1 back out as its result, with the start going into 計算(0).
                X1 = 清單1_dgv.Rows(i).Cells(15).Value.ToString
                Set_時段定點()
                計算(0) = X1
                X1 = 清單1_dgv.Rows(i).Cells(16).Value.ToString
                ' 時間比對 also takes no argument, so 計算(0) and 計算(1) must both be set before it runs.
                ' The code then reads its outcome from 間隔1.
                Set_時段定點()
                計算(1) = X1
                時間比對()
                ' Intervals of 240 to 659 minutes lose 60, those of 660 or more lose 120, and
                ' shorter ones lose nothing. For example, 600 becomes 540 and 700 becomes 580.
                If 間隔1 >= 240 And 間隔1 < 660 Then
                    間隔1 -= 60 '扣掉60分鐘的休息時間
                ElseIf 間隔1 >= 660 Then
                    間隔1 -= 120 '扣掉120分鐘的休息時間
                End If
                超時_1 = 0
                時數 = 間隔1 / 60
                ' Assigning the Double 間隔1 / 60 to an Integer rounds to nearest, with ties going
                ' to the even number. 540 gives 9, which splits into 8 regular and 1 overtime. 580
                ' gives 9.67, rounded to 10, which splits into 8 and 2. 150 gives 2.5, rounded to
                ' 2.
                If 時數 <= 8 Then
                    '平常時數

                Else '超過8小時
                    超時_1 = 時數 - 8
                    時數 = 8
                End If
                '將計算後的結果貼到表格3
                清單1_dgv.Rows(i).Cells(35).Value = 時數
                清單1_dgv.Rows(i).Cells(36).Value = 超時_1
            Else
                清單1_dgv.Rows(i).Cells(35).Value = ""
                清單1_dgv.Rows(i).Cells(36).Value = ""
            End If
            ' Same steps for the pair 17/18, with results in 37/38. The seven blocks differ only
            ' in their input cells (15+2k, 16+2k) and output cells (35+2k, 36+2k), for k = 0 to 6.
            If 清單1_dgv.Rows(i).Cells(17).Value.ToString <> "" And 清單1_dgv.Rows(i).Cells(18).Value.ToString <> "" Then
                X1 = 清單1_dgv.Rows(i).Cells(17).Value.ToString
                Set_時段定點()
                計算(0) = X1
                X1 = 清單1_dgv.Rows(i).Cells(18).Value.ToString
                Set_時段定點()
                計算(1) = X1
                時間比對()
                If 間隔1 >= 240 And 間隔1 < 660 Then
                    間隔1 -= 60 '扣掉60分鐘的休息時間
                ElseIf 間隔1 >= 660 Then
                    間隔1 -= 120 '扣掉120分鐘的休息時間
                End If
                超時 = 0
                時數_1 = 間隔1 / 60
                If 時數_1 <= 8 Then
                    '平常時數
                Else '超過8小時
                    超時 = 時數_1 - 8
                    時數_1 = 8
                End If
                '將計算後的結果貼到表格3
                清單1_dgv.Rows(i).Cells(37).Value = 時數_1
                清單1_dgv.Rows(i).Cells(38).Value = 超時
            Else
                清單1_dgv.Rows(i).Cells(37).Value = ""
                清單1_dgv.Rows(i).Cells(38).Value = ""
            End If
            ' Pair 19/20 writes to 39/40. 時數_2 and 超時 are shared by this block and every block
            ' after it.
            If 清單1_dgv.Rows(i).Cells(19).Value.ToString <> "" And 清單1_dgv.Rows(i).Cells(20).Value.ToString <> "" Then
                X1 = 清單1_dgv.Rows(i).Cells(19).Value.ToString
                Set_時段定點()
                計算(0) = X1
                X1 = 清單1_dgv.Rows(i).Cells(20).Value.ToString
                Set_時段定點()
                計算(1) = X1
                時間比對()
                If 間隔1 >= 240 And 間隔1 < 660 Then
                    間隔1 -= 60 '扣掉60分鐘的休息時間
                ElseIf 間隔1 >= 660 Then
                    間隔1 -= 120 '扣掉120分鐘的休息時間
                End If
                超時 = 0
                時數_2 = 間隔1 / 60
                If 時數_2 <= 8 Then
                    '平常時數
                Else '超過8小時
                    超時 = 時數_2 - 8
                    時數_2 = 8
                End If
                '將計算後的結果貼到表格3
                清單1_dgv.Rows(i).Cells(39).Value = 時數_2
                清單1_dgv.Rows(i).Cells(40).Value = 超時
            Else
                清單1_dgv.Rows(i).Cells(39).Value = ""
                清單1_dgv.Rows(i).Cells(40).Value = ""
            End If
            ' Pair 21/22 writes to 41/42.
            If 清單1_dgv.Rows(i).Cells(21).Value.ToString <> "" And 清單1_dgv.Rows(i).Cells(22).Value.ToString <> "" Then
                X1 = 清單1_dgv.Rows(i).Cells(21).Value.ToString
                Set_時段定點()
                計算(0) = X1
                X1 = 清單1_dgv.Rows(i).Cells(22).Value.ToString
                Set_時段定點()
                計算(1) = X1
                時間比對()
                If 間隔1 >= 240 And 間隔1 < 660 Then
                    間隔1 -= 60 '扣掉60分鐘的休息時間
                ElseIf 間隔1 >= 660 Then
                    間隔1 -= 120 '扣掉120分鐘的休息時間
                End If
                超時 = 0
                時數_2 = 間隔1 / 60
                If 時數_2 <= 8 Then
                    '平常時數
                Else '超過8小時
                    超時 = 時數_2 - 8
                    時數_2 = 8
                End If
                '將計算後的結果貼到表格3
                清單1_dgv.Rows(i).Cells(41).Value = 時數_2
                清單1_dgv.Rows(i).Cells(42).Value = 超時
            Else
                清單1_dgv.Rows(i).Cells(41).Value = ""
                清單1_dgv.Rows(i).Cells(42).Value = ""
            End If
            ' Pair 23/24 writes to 43/44.
            If 清單1_dgv.Rows(i).Cells(23).Value.ToString <> "" And 清單1_dgv.Rows(i).Cells(24).Value.ToString <> "" Then
                X1 = 清單1_dgv.Rows(i).Cells(23).Value.ToString
                Set_時段定點()
                計算(0) = X1
                X1 = 清單1_dgv.Rows(i).Cells(24).Value.ToString
                Set_時段定點()
                計算(1) = X1
                時間比對()
                If 間隔1 >= 240 And 間隔1 < 660 Then
                    間隔1 -= 60 '扣掉60分鐘的休息時間
                ElseIf 間隔1 >= 660 Then
                    間隔1 -= 120 '扣掉120分鐘的休息時間
                End If
                超時 = 0
                時數_2 = 間隔1 / 60
                If 時數_2 <= 8 Then
                    '平常時數
                Else '超過8小時
                    超時 = 時數_2 - 8
                    時數_2 = 8
                End If
                '將計算後的結果貼到表格3
                清單1_dgv.Rows(i).Cells(43).Value = 時數_2
                清單1_dgv.Rows(i).Cells(44).Value = 超時
            Else
                清單1_dgv.Rows(i).Cells(43).Value = ""
                清單1_dgv.Rows(i).Cells(44).Value = ""
            End If
            ' Pair 25/26 writes to 45/46.
            If 清單1_dgv.Rows(i).Cells(25).Value.ToString <> "" And 清單1_dgv.Rows(i).Cells(26).Value.ToString <> "" Then
                X1 = 清單1_dgv.Rows(i).Cells(25).Value.ToString
                Set_時段定點()
                計算(0) = X1
                X1 = 清單1_dgv.Rows(i).Cells(26).Value.ToString
                Set_時段定點()
                計算(1) = X1
                時間比對()
                If 間隔1 >= 240 And 間隔1 < 660 Then
                    間隔1 -= 60 '扣掉60分鐘的休息時間
                ElseIf 間隔1 >= 660 Then
                    間隔1 -= 120 '扣掉120分鐘的休息時間
                End If
                超時 = 0
                時數_2 = 間隔1 / 60
                If 時數_2 <= 8 Then
                    '平常時數
                Else '超過8小時
                    超時 = 時數_2 - 8
                    時數_2 = 8
                End If
                '將計算後的結果貼到表格3
                清單1_dgv.Rows(i).Cells(45).Value = 時數_2
                清單1_dgv.Rows(i).Cells(46).Value = 超時
            Else
                清單1_dgv.Rows(i).Cells(45).Value = ""
                清單1_dgv.Rows(i).Cells(46).Value = ""
            End If
            ' Pair 27/28 writes to 47/48.
            If 清單1_dgv.Rows(i).Cells(27).Value.ToString <> "" And 清單1_dgv.Rows(i).Cells(28).Value.ToString <> "" Then
                X1 = 清單1_dgv.Rows(i).Cells(27).Value.ToString
                Set_時段定點()
                計算(0) = X1
                X1 = 清單1_dgv.Rows(i).Cells(28).Value.ToString
                Set_時段定點()
                計算(1) = X1
                時間比對()
                If 間隔1 >= 240 And 間隔1 < 660 Then
                    間隔1 -= 60 '扣掉60分鐘的休息時間
                ElseIf 間隔1 >= 660 Then
                    間隔1 -= 120 '扣掉120分鐘的休息時間
                End If
                超時 = 0
                時數_2 = 間隔1 / 60
                If 時數_2 <= 8 Then
                    '平常時數
                Else '超過8小時
                    超時 = 時數_2 - 8
                    時數_2 = 8
                End If
                '將計算後的結果貼到表格3
                清單1_dgv.Rows(i).Cells(47).Value = 時數_2
                清單1_dgv.Rows(i).Cells(48).Value = 超時
            Else
                清單1_dgv.Rows(i).Cells(47).Value = ""
                清單1_dgv.Rows(i).Cells(48).Value = ""
            End If


            '計算總時數與薪資
            Dim 每時段超時數_1(6), 每時段平時數_1(6) As Integer
            '依照時數上下，填入相對的數字，並乘上該時段的薪水

            '原先執行的...時段計算系統
            '時數計算結果

            If 清單1_dgv.Rows(i).Cells(35).Value <> "" Then
                每時段平時數_1(0) = 清單1_dgv.Rows(i).Cells(35).Value.ToString
            Else
                每時段平時數_1(0) = 0
            End If
            ' 每時段平時數_1 has seven slots (0 to 6), one for each regular-hour cell 35, 37, ..., 47
            ' just written. A blank pair reads as 0, so it adds nothing to the row total.
            If 清單1_dgv.Rows(i).Cells(37).Value <> "" Then
                每時段平時數_1(1) = 清單1_dgv.Rows(i).Cells(37).Value.ToString
            Else
                每時段平時數_1(1) = 0
            End If
            If 清單1_dgv.Rows(i).Cells(39).Value <> "" Then
                每時段平時數_1(2) = 清單1_dgv.Rows(i).Cells(39).Value.ToString
            Else
                每時段平時數_1(2) = 0
            End If
            If 清單1_dgv.Rows(i).Cells(41).Value <> "" Then
                每時段平時數_1(3) = 清單1_dgv.Rows(i).Cells(41).Value.ToString
            Else
                每時段平時數_1(3) = 0
            End If
            If 清單1_dgv.Rows(i).Cells(43).Value <> "" Then
                每時段平時數_1(4) = 清單1_dgv.Rows(i).Cells(43).Value.ToString
            Else
                每時段平時數_1(4) = 0
            End If
            If 清單1_dgv.Rows(i).Cells(45).Value <> "" Then
                每時段平時數_1(5) = 清單1_dgv.Rows(i).Cells(45).Value.ToString
            Else
                每時段平時數_1(5) = 0
            End If
            If 清單1_dgv.Rows(i).Cells(47).Value <> "" Then
                每時段平時數_1(6) = 清單1_dgv.Rows(i).Cells(47).Value.ToString
            Else
                每時段平時數_1(6) = 0
            End If
            '超時計算結果
            If 清單1_dgv.Rows(i).Cells(36).Value <> "" Then
                每時段超時數_1(0) = 清單1_dgv.Rows(i).Cells(36).Value.ToString
            Else
                每時段超時數_1(0) = 0
            End If
            ' 每時段超時數_1 mirrors the overtime cells 36, 38, ..., 48 in the same way.
            If 清單1_dgv.Rows(i).Cells(38).Value <> "" Then
                每時段超時數_1(1) = 清單1_dgv.Rows(i).Cells(38).Value.ToString
            Else
                每時段超時數_1(1) = 0
            End If
            If 清單1_dgv.Rows(i).Cells(40).Value <> "" Then
                每時段超時數_1(2) = 清單1_dgv.Rows(i).Cells(40).Value.ToString
            Else
                每時段超時數_1(2) = 0
            End If
            If 清單1_dgv.Rows(i).Cells(42).Value <> "" Then
                每時段超時數_1(3) = 清單1_dgv.Rows(i).Cells(42).Value.ToString
            Else
                每時段超時數_1(3) = 0
            End If
            If 清單1_dgv.Rows(i).Cells(44).Value <> "" Then
                每時段超時數_1(4) = 清單1_dgv.Rows(i).Cells(44).Value.ToString
            Else
                每時段超時數_1(4) = 0
            End If
            If 清單1_dgv.Rows(i).Cells(46).Value <> "" Then
                每時段超時數_1(5) = 清單1_dgv.Rows(i).Cells(46).Value.ToString
            Else
                每時段超時數_1(5) = 0
            End If
            ' After this slot, cell 33 gets the sum of the seven regular slots and cell 34 the sum
            ' of the overtime slots. For example, pairs split as 8+1 and 8+2 give 16 and 3.
            If 清單1_dgv.Rows(i).Cells(48).Value <> "" Then
                每時段超時數_1(6) = 清單1_dgv.Rows(i).Cells(48).Value.ToString
            Else
                每時段超時數_1(6) = 0
            End If

            '將計算後的結果貼到表格3
            清單1_dgv.Rows(i).Cells(33).Value = 每時段平時數_1(0) + 每時段平時數_1(1) + 每時段平時數_1(2) + 每時段平時數_1(3) + 每時段平時數_1(4) + 每時段平時數_1(5) + 每時段平時數_1(6)
            清單1_dgv.Rows(i).Cells(34).Value = 每時段超時數_1(0) + 每時段超時數_1(1) + 每時段超時數_1(2) + 每時段超時數_1(3) + 每時段超時數_1(4) + 每時段超時數_1(5) + 每時段超時數_1(6)
            '計算與貼上總時數與總薪資結果
            If IsDBNull(清單1_dgv.Rows(i).Cells(12).Value) Then
            Else
                ' Pay runs only when column 12 is neither DBNull nor empty. Otherwise cells 13 and
                ' 29 to 32 keep their earlier contents. Column 12 divided by 8 is the rate applied
                ' to cell 33, and divided by 6 the rate applied to cell 34. "#,##0" rounds to a
                ' whole number with thousand separators. Example: 1000 shows 167 in cell 32, yet 3
                ' overtime hours give 1000/6*3 = 500, because the unrounded rate is used. Cell 13
                ' parses cells 29 and 30 back with CLng and adds them.
                If 清單1_dgv.Rows(i).Cells(12).Value.ToString = "" Then
                Else
                    清單1_dgv.Rows(i).Cells(31).Value = Format(清單1_dgv.Rows(i).Cells(12).Value / 8, "#,##0")
                    清單1_dgv.Rows(i).Cells(32).Value = Format(清單1_dgv.Rows(i).Cells(12).Value / 6, "#,##0")
                    清單1_dgv.Rows(i).Cells(29).Value = Format((清單1_dgv.Rows(i).Cells(12).Value / 8) * CLng(清單1_dgv.Rows(i).Cells(33).Value.ToString), "#,##0")
                    清單1_dgv.Rows(i).Cells(30).Value = Format((清單1_dgv.Rows(i).Cells(12).Value / 6) * CLng(清單1_dgv.Rows(i).Cells(34).Value.ToString), "#,##0")
                    清單1_dgv.Rows(i).Cells(13).Value = CLng(清單1_dgv.Rows(i).Cells(29).Value.ToString) + CLng(清單1_dgv.Rows(i).Cells(30).Value.ToString)
                End If
                '加總合計3
            End If

            '更新流水號4
            清單1_dgv.Rows(i).Cells(4).Value = i + 1
            合計_dgv.Rows(0).Cells(4).Value = i + 1

            合計_dgv.Rows(0).Cells(13).Value += CLng(清單1_dgv.Rows(i).Cells(13).Value.ToString)
            合計_dgv.Rows(0).Cells(29).Value += CLng(清單1_dgv.Rows(i).Cells(29).Value.ToString)
            合計_dgv.Rows(0).Cells(30).Value += CLng(清單1_dgv.Rows(i).Cells(30).Value.ToString)
            ' Summary cell 4 was just set to i + 1, so after the loop it holds the row count.
            ' Cells 13, 29 and 30 were added for every row. Cells 33 to 48 are added only when the
            ' row's cell is non-empty, so blank pairs leave those totals unchanged.
            If 清單1_dgv.Rows(i).Cells(33).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(33).Value += CLng(清單1_dgv.Rows(i).Cells(33).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(34).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(34).Value += CLng(清單1_dgv.Rows(i).Cells(34).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(35).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(35).Value += CLng(清單1_dgv.Rows(i).Cells(35).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(36).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(36).Value += CLng(清單1_dgv.Rows(i).Cells(36).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(37).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(37).Value += CLng(清單1_dgv.Rows(i).Cells(37).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(38).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(38).Value += CLng(清單1_dgv.Rows(i).Cells(38).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(39).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(39).Value += CLng(清單1_dgv.Rows(i).Cells(39).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(40).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(40).Value += CLng(清單1_dgv.Rows(i).Cells(40).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(41).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(41).Value += CLng(清單1_dgv.Rows(i).Cells(41).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(42).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(42).Value += CLng(清單1_dgv.Rows(i).Cells(42).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(43).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(43).Value += CLng(清單1_dgv.Rows(i).Cells(43).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(44).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(44).Value += CLng(清單1_dgv.Rows(i).Cells(44).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(45).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(45).Value += CLng(清單1_dgv.Rows(i).Cells(45).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(46).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(46).Value += CLng(清單1_dgv.Rows(i).Cells(46).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(47).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(47).Value += CLng(清單1_dgv.Rows(i).Cells(47).Value.ToString)
            If 清單1_dgv.Rows(i).Cells(48).Value.ToString <> "" Then 合計_dgv.Rows(0).Cells(48).Value += CLng(清單1_dgv.Rows(i).Cells(48).Value.ToString)

            ' Only the start cell of each pair is checked. A row with a start time but no end time
            ' is counted, even though its hours were left blank.
            If 清單1_dgv.Rows(i).Cells(15).Value.ToString = "" Then
            Else
                此比數1 += 1
            End If
            If 清單1_dgv.Rows(i).Cells(17).Value.ToString = "" Then
            Else
                此比數2 += 1
            End If
            If 清單1_dgv.Rows(i).Cells(19).Value.ToString = "" Then
            Else
                此比數3 += 1
            End If
            If 清單1_dgv.Rows(i).Cells(21).Value.ToString = "" Then
            Else
                此比數4 += 1
            End If
            If 清單1_dgv.Rows(i).Cells(23).Value.ToString = "" Then
            Else
                此比數5 += 1
            End If
            If 清單1_dgv.Rows(i).Cells(25).Value.ToString = "" Then
            Else
                此比數6 += 1
            End If
            ' After the loop, the seven counts go to summary cells 15 to 27. Summary cells 29, 30
            ' and 33 to 48 are converted with CLng and rewritten as "#,##0" strings. Cells 4 and
            ' 13 stay as unformatted numbers.
            If 清單1_dgv.Rows(i).Cells(27).Value.ToString = "" Then
            Else
                此比數7 += 1
            End If
            '---------------------------------------------------------------------------------------
        Next
        合計_dgv.Rows(0).Cells(15).Value = 此比數1
        合計_dgv.Rows(0).Cells(17).Value = 此比數2
        合計_dgv.Rows(0).Cells(19).Value = 此比數3
        合計_dgv.Rows(0).Cells(21).Value = 此比數4
        合計_dgv.Rows(0).Cells(23).Value = 此比數5
        合計_dgv.Rows(0).Cells(25).Value = 此比數6
        合計_dgv.Rows(0).Cells(27).Value = 此比數7

        合計_dgv.Rows(0).Cells(29).Value = Format(CLng(合計_dgv.Rows(0).Cells(29).Value), "#,##0")
        合計_dgv.Rows(0).Cells(30).Value = Format(CLng(合計_dgv.Rows(0).Cells(30).Value), "#,##0")
        合計_dgv.Rows(0).Cells(33).Value = Format(CLng(合計_dgv.Rows(0).Cells(33).Value), "#,##0")
        合計_dgv.Rows(0).Cells(34).Value = Format(CLng(合計_dgv.Rows(0).Cells(34).Value), "#,##0")
        合計_dgv.Rows(0).Cells(35).Value = Format(CLng(合計_dgv.Rows(0).Cells(35).Value), "#,##0")
        合計_dgv.Rows(0).Cells(36).Value = Format(CLng(合計_dgv.Rows(0).Cells(36).Value), "#,##0")
        合計_dgv.Rows(0).Cells(37).Value = Format(CLng(合計_dgv.Rows(0).Cells(37).Value), "#,##0")
        合計_dgv.Rows(0).Cells(38).Value = Format(CLng(合計_dgv.Rows(0).Cells(38).Value), "#,##0")
        合計_dgv.Rows(0).Cells(39).Value = Format(CLng(合計_dgv.Rows(0).Cells(39).Value), "#,##0")
        合計_dgv.Rows(0).Cells(40).Value = Format(CLng(合計_dgv.Rows(0).Cells(40).Value), "#,##0")
        合計_dgv.Rows(0).Cells(41).Value = Format(CLng(合計_dgv.Rows(0).Cells(41).Value), "#,##0")
        合計_dgv.Rows(0).Cells(42).Value = Format(CLng(合計_dgv.Rows(0).Cells(42).Value), "#,##0")
        合計_dgv.Rows(0).Cells(43).Value = Format(CLng(合計_dgv.Rows(0).Cells(43).Value), "#,##0")
        合計_dgv.Rows(0).Cells(44).Value = Format(CLng(合計_dgv.Rows(0).Cells(44).Value), "#,##0")
        合計_dgv.Rows(0).Cells(45).Value = Format(CLng(合計_dgv.Rows(0).Cells(45).Value), "#,##0")
        合計_dgv.Rows(0).Cells(46).Value = Format(CLng(合計_dgv.Rows(0).Cells(46).Value), "#,##0")
        合計_dgv.Rows(0).Cells(47).Value = Format(CLng(合計_dgv.Rows(0).Cells(47).Value), "#,##0")
        合計_dgv.Rows(0).Cells(48).Value = Format(CLng(合計_dgv.Rows(0).Cells(48).Value), "#,##0")

    End Sub


End Class
