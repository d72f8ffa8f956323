' Randomly fills empty time cells in the grid's pairs of columns 15 to 28, row by row, for the
' HARIAN GROUP only, then hands off to AUTO時段. The handler first runs the clear button's handler,
' so the empty-cell checks see whatever state that handler leaves. The ratio control picks one of
' six bands. Each band sets how likely a pair is to be filled and how many passed draws are
' allowed before the whole row loop stops. Odd columns get their value from AUTO時段1 and even
' columns from AUTO時段2; the value comes back through the shared AUTO時 and is also copied into
' AUTO舊1 or AUTO舊2.
Partial Public Class 人員薪資_實際
    Inherits System.Windows.Forms.Form

    Private Sub 考勤調整_bt_Click(sender As Object, e As EventArgs)

        ' There is one generator per pair. SSR1 drives 15/16 through SSR6 for 25/26. SSR7 drives
        ' only 27/28, and only in the bands from 60 up. Generators built in the same clock tick
        ' share a seed, so each after SSR1 is seeded from SSR1.
        Dim SSR1 As New Random
        ' Because every later seed is drawn from SSR1's own sequence, SSR1's time-based seed fixes
        ' all seven streams for one click. It also means SSR1 has already given up six values
        ' before its first draw in the row loop.
        Dim SSR2 As New Random(SSR1.Next)
        Dim SSR3 As New Random(SSR1.Next)
        Dim SSR4 As New Random(SSR1.Next)
        Dim SSR5 As New Random(SSR1.Next)
        Dim SSR6 As New Random(SSR1.Next)
        Dim SSR7 As New Random(SSR1.Next)
        ' Holds the latest draw. Next(1, 100) excludes its upper bound, so A is always between 1
        ' and 99 and a test "A < t" passes for t - 1 of the 99 possible values.
        Dim A As Integer

        ' There is one pass counter per ratio band, and each starts at 0. They are declared
        ' outside the row loop, so they add up across all rows instead of resetting for each
        ' employee, and that is what makes the stop checks limit the whole grid.
        Dim 小於20 As Integer
        Dim 小於40 As Integer
        Dim 小於60 As Integer
        Dim 小於80 As Integer
        ' Despite its name, this counter serves the 80 to 99 band. The band for exactly 100 uses
        ' no counter and has no stop check.
        Dim 等於100 As Integer

        ' Any other group gets the localized message and nothing is cleared or filled. The message
        ' key is built from a fixed prefix plus the current language code.
        If 群組1_cb.Text <> "HARIAN GROUP" Then
            MsgBox(全域變數.系統語言字典("H611-110-" & 全域變數.語言))
            Exit Sub
        End If

        清除_bt.PerformClick()

        Dim i As Integer
        ' Each row gets up to six pair draws, or seven in the 60 to 99 bands, which add pair
        ' 27/28. The ratio is read again for every row and every draw, but nothing in the loop
        ' changes it, so one band handles the whole grid. A ratio of 0 matches no branch: the loop
        ' then fills nothing, and only AUTO時段 runs afterwards.
        For i = 0 To 清單1_dgv.Rows.Count - 1

            ' This band covers a ratio from just above 0 up to below 20. A fractional value such
            ' as 19.5 still lands here because the control's Value is compared as a Decimal.
            If (休假比例_nud.Value > 0 And 休假比例_nud.Value < 20) Then
                Randomize()
                ' For example, with a ratio of 10 the test is A < 55, so 54 of the 99 possible
                ' draws pass, about 55 percent. At a ratio of 19 it becomes A < 64, so 63 draws
                ' pass.
                A = SSR1.Next(1, 100)
                ' A passed draw counts toward the band's counter even if both cells of the pair
                ' already held values and nothing new was written.
                If A < (休假比例_nud.Value + 45) Then
                    ' Only an empty cell is written, so entries already in the grid after the
                    ' clear are kept as they are.
                    If 清單1_dgv.Rows(i).Cells(15).Value = "" Then
                        ' AUTO時段1 must run before AUTO時 is read, because the cell takes whatever
                        ' AUTO時 holds right after that call.
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(15).Value = AUTO時
                        ' Keeps AUTO舊1 equal to the last value written to an odd column. Only
                        ' odd-column writes update it, and they do so in row and column order.
                        AUTO舊1 = AUTO時
                    End If
                    ' The even column of the pair uses the second generator and its own state,
                    ' AUTO舊2. It does not depend on whether the odd cell was just filled.
                    If 清單1_dgv.Rows(i).Cells(16).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(16).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於20 = 小於20 + 1
                End If

                ' The limit is the creditable days minus the leave days, plus a slack of 10. For
                ' example, with 20 and 4 the limit is 26, so the loop stops once the counter
                ' reaches 27. Exit For leaves the whole row loop: every later pair in this row and
                ' every later row stays untouched, and AUTO時段 still runs.
                If 小於20 > (可沖天數_nud.Value - 休假天數_nud.Value) + 10 Then
                    Exit For
                End If

                ' Pair 17/18 uses the same threshold as pair 15/16 but its own generator, so its
                ' draws do not depend on those of the first pair.
                Randomize()
                A = SSR2.Next(1, 100)
                If A < (休假比例_nud.Value + 45) Then
                    If 清單1_dgv.Rows(i).Cells(17).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(17).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(18).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(18).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於20 = 小於20 + 1
                End If

                ' The check is repeated after every pair, not only at the end of each row, so the
                ' stop can cut a row off partway through.
                If 小於20 > (可沖天數_nud.Value - 休假天數_nud.Value) + 10 Then
                    Exit For
                End If

                ' Pair 19/20 follows the same pattern.
                Randomize()
                A = SSR3.Next(1, 100)
                If A < (休假比例_nud.Value + 45) Then
                    If 清單1_dgv.Rows(i).Cells(19).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(19).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(20).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(20).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於20 = 小於20 + 1
                End If

                If 小於20 > (可沖天數_nud.Value - 休假天數_nud.Value) + 10 Then
                    Exit For
                End If

                ' Pair 21/22 follows the same pattern.
                Randomize()
                A = SSR4.Next(1, 100)
                If A < (休假比例_nud.Value + 45) Then
                    If 清單1_dgv.Rows(i).Cells(21).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(21).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(22).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(22).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於20 = 小於20 + 1
                End If

                If 小於20 > (可沖天數_nud.Value - 休假天數_nud.Value) + 10 Then
                    Exit For
                End If

                ' Pair 23/24 follows the same pattern.
                Randomize()
                A = SSR5.Next(1, 100)
                If A < (休假比例_nud.Value + 45) Then
                    If 清單1_dgv.Rows(i).Cells(23).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(23).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(24).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(24).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於20 = 小於20 + 1
                End If

                If 小於20 > (可沖天數_nud.Value - 休假天數_nud.Value) + 10 Then
                    Exit For
                End If

                ' Pair 25/26 is the last pair in this band; columns 27/28 are never drawn for
                ' ratios below 60.
                Randomize()
                A = SSR6.Next(1, 100)
                If A < (休假比例_nud.Value + 45) Then
                    If 清單1_dgv.Rows(i).Cells(25).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(25).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(26).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(26).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於20 = 小於20 + 1
                End If

                ' If the counter is still within the limit after this pair, the loop moves on to
                ' the next row with the same counter.
                If 小於20 > (可沖天數_nud.Value - 休假天數_nud.Value) + 10 Then
                    Exit For
                End If

            ElseIf (休假比例_nud.Value >= 20 And 休假比例_nud.Value < 40) Then
                ' In this band the offset falls to 25. For example, a ratio of 30 gives A < 55 (54
                ' of 99 draws pass), and a ratio of 39 gives A < 64.
                Randomize()
                A = SSR1.Next(1, 100)
                If A < (休假比例_nud.Value + 25) Then
                    If 清單1_dgv.Rows(i).Cells(15).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(15).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(16).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(16).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於40 = 小於40 + 1
                End If

                ' The slack here is 7. With 20 creditable days and 4 leave days the limit is 23,
                ' so the loop stops at the 24th passed draw.
                If 小於40 > (可沖天數_nud.Value - 休假天數_nud.Value) + 7 Then
                    Exit For
                End If

                Randomize()
                A = SSR2.Next(1, 100)
                If A < (休假比例_nud.Value + 25) Then
                    If 清單1_dgv.Rows(i).Cells(17).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(17).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(18).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(18).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於40 = 小於40 + 1
                End If

                If 小於40 > (可沖天數_nud.Value - 休假天數_nud.Value) + 7 Then
                    Exit For
                End If

                Randomize()
                ' Pair 19/20 in this band uses SSR3 with the same offset of 25.
                A = SSR3.Next(1, 100)
                If A < (休假比例_nud.Value + 25) Then
                    If 清單1_dgv.Rows(i).Cells(19).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(19).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(20).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(20).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於40 = 小於40 + 1
                End If

                If 小於40 > (可沖天數_nud.Value - 休假天數_nud.Value) + 7 Then
                    Exit For
                End If

                Randomize()
                A = SSR4.Next(1, 100)
                If A < (休假比例_nud.Value + 25) Then
                    If 清單1_dgv.Rows(i).Cells(21).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(21).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(22).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(22).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於40 = 小於40 + 1
                End If

                If 小於40 > (可沖天數_nud.Value - 休假天數_nud.Value) + 7 Then
                    Exit For
                End If

                Randomize()
                A = SSR5.Next(1, 100)
                If A < (休假比例_nud.Value + 25) Then
                    If 清單1_dgv.Rows(i).Cells(23).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(23).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(24).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(24).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於40 = 小於40 + 1
                End If

                If 小於40 > (可沖天數_nud.Value - 休假天數_nud.Value) + 7 Then
                    Exit For
                End If

                Randomize()
                ' Pair 25/26 closes this band; 27/28 stay unfilled.
                A = SSR6.Next(1, 100)
                If A < (休假比例_nud.Value + 25) Then
                    If 清單1_dgv.Rows(i).Cells(25).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(25).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(26).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(26).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於40 = 小於40 + 1
                End If

                If 小於40 > (可沖天數_nud.Value - 休假天數_nud.Value) + 7 Then
                    Exit For
                End If

            ElseIf (休假比例_nud.Value >= 40 And 休假比例_nud.Value < 60) Then
                Randomize()
                ' From 40 to below 60 the offset is 15. For example, a ratio of 50 gives A < 65,
                ' so 64 of 99 draws pass.
                A = SSR1.Next(1, 100)
                If A < (休假比例_nud.Value + 15) Then
                    If 清單1_dgv.Rows(i).Cells(15).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(15).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(16).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(16).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於60 = 小於60 + 1
                End If

                ' The slack shrinks to 5. With 20 and 4 the limit is 21, and the loop stops at the
                ' 22nd pass.
                If 小於60 > (可沖天數_nud.Value - 休假天數_nud.Value) + 5 Then
                    Exit For
                End If

                Randomize()
                A = SSR2.Next(1, 100)
                If A < (休假比例_nud.Value + 15) Then
                    If 清單1_dgv.Rows(i).Cells(17).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(17).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(18).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(18).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於60 = 小於60 + 1
                End If

                If 小於60 > (可沖天數_nud.Value - 休假天數_nud.Value) + 5 Then
                    Exit For
                End If

                Randomize()
                ' Pair 19/20 in this band uses SSR3 with the offset of 15.
                A = SSR3.Next(1, 100)
                If A < (休假比例_nud.Value + 15) Then
                    If 清單1_dgv.Rows(i).Cells(19).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(19).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(20).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(20).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於60 = 小於60 + 1
                End If

                If 小於60 > (可沖天數_nud.Value - 休假天數_nud.Value) + 5 Then
                    Exit For
                End If

                Randomize()
                A = SSR4.Next(1, 100)
                If A < (休假比例_nud.Value + 15) Then
                    If 清單1_dgv.Rows(i).Cells(21).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(21).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(22).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(22).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於60 = 小於60 + 1
                End If

                If 小於60 > (可沖天數_nud.Value - 休假天數_nud.Value) + 5 Then
                    Exit For
                End If

                Randomize()
                A = SSR5.Next(1, 100)
                If A < (休假比例_nud.Value + 15) Then
                    If 清單1_dgv.Rows(i).Cells(23).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(23).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(24).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(24).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於60 = 小於60 + 1
                End If

                If 小於60 > (可沖天數_nud.Value - 休假天數_nud.Value) + 5 Then
                    Exit For
                End If

                Randomize()
                ' Pair 25/26 is the last pair here as well.
                A = SSR6.Next(1, 100)
                If A < (休假比例_nud.Value + 15) Then
                    If 清單1_dgv.Rows(i).Cells(25).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(25).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(26).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(26).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於60 = 小於60 + 1
                End If

                If 小於60 > (可沖天數_nud.Value - 休假天數_nud.Value) + 5 Then
                    Exit For
                End If

            ElseIf (休假比例_nud.Value >= 60 And 休假比例_nud.Value < 80) Then
                Randomize()
                ' From 60 to below 80 the offset is 10. For example, a ratio of 70 gives A < 80,
                ' so 79 of 99 draws pass.
                A = SSR1.Next(1, 100)
                If A < (休假比例_nud.Value + 10) Then
                    If 清單1_dgv.Rows(i).Cells(15).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(15).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(16).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(16).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於80 = 小於80 + 1
                End If

                ' The slack here is 3. With 20 and 4 the limit is 19, so the loop stops at the
                ' 20th pass.
                If 小於80 > (可沖天數_nud.Value - 休假天數_nud.Value) + 3 Then
                    Exit For
                End If

                Randomize()
                A = SSR2.Next(1, 100)
                If A < (休假比例_nud.Value + 10) Then
                    If 清單1_dgv.Rows(i).Cells(17).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(17).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(18).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(18).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於80 = 小於80 + 1
                End If

                If 小於80 > (可沖天數_nud.Value - 休假天數_nud.Value) + 3 Then
                    Exit For
                End If

                Randomize()
                ' Pair 19/20 uses SSR3 with the offset of 10.
                A = SSR3.Next(1, 100)
                If A < (休假比例_nud.Value + 10) Then
                    If 清單1_dgv.Rows(i).Cells(19).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(19).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(20).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(20).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於80 = 小於80 + 1
                End If

                If 小於80 > (可沖天數_nud.Value - 休假天數_nud.Value) + 3 Then
                    Exit For
                End If

                Randomize()
                A = SSR4.Next(1, 100)
                If A < (休假比例_nud.Value + 10) Then
                    If 清單1_dgv.Rows(i).Cells(21).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(21).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(22).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(22).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於80 = 小於80 + 1
                End If

                If 小於80 > (可沖天數_nud.Value - 休假天數_nud.Value) + 3 Then
                    Exit For
                End If

                Randomize()
                A = SSR5.Next(1, 100)
                If A < (休假比例_nud.Value + 10) Then
                    If 清單1_dgv.Rows(i).Cells(23).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(23).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(24).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(24).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於80 = 小於80 + 1
                End If

                If 小於80 > (可沖天數_nud.Value - 休假天數_nud.Value) + 3 Then
                    Exit For
                End If

                Randomize()
                ' Pair 25/26 is followed in this band by a seventh draw for 27/28.
                A = SSR6.Next(1, 100)
                If A < (休假比例_nud.Value + 10) Then
                    If 清單1_dgv.Rows(i).Cells(25).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(25).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(26).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(26).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於80 = 小於80 + 1
                End If

                If 小於80 > (可沖天數_nud.Value - 休假天數_nud.Value) + 3 Then
                    Exit For
                End If

                Randomize()
                ' SSR7 is drawn only from a ratio of 60 upward, so in lower bands its stream is
                ' never advanced.
                A = SSR7.Next(1, 100)
                ' This seventh pair uses a much lower threshold. At a ratio of 60 the test is A <
                ' 12 (11 of 99 pass); at 70 it is A < 22 (21 pass); at 79 it is A < 31 (30 pass).
                If A < (休假比例_nud.Value - 48) Then
                    If 清單1_dgv.Rows(i).Cells(27).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(27).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(28).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(28).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    小於80 = 小於80 + 1
                End If

                ' This check follows the seventh pair, so a stop triggered here only ends the loop
                ' before the next row begins.
                If 小於80 > (可沖天數_nud.Value - 休假天數_nud.Value) + 3 Then
                    Exit For
                End If

            ElseIf (休假比例_nud.Value >= 80 And 休假比例_nud.Value < 100) Then
                Randomize()
                ' From 80 to below 100 the offset is 5. A ratio of 90 gives A < 95, so 94 of 99
                ' draws pass. From 95 upward the threshold is at least 100, so every draw passes.
                A = SSR1.Next(1, 100)
                If A < (休假比例_nud.Value + 5) Then
                    If 清單1_dgv.Rows(i).Cells(15).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(15).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(16).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(16).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    等於100 = 等於100 + 1
                End If

                ' The slack is only 1. With 20 creditable days and 4 leave days the limit is 17,
                ' so the loop stops at the 18th pass. Because almost every draw passes in this
                ' band, that is usually within the first few rows.
                If 等於100 > (可沖天數_nud.Value - 休假天數_nud.Value) + 1 Then
                    Exit For
                End If

                Randomize()
                A = SSR2.Next(1, 100)
                If A < (休假比例_nud.Value + 5) Then
                    If 清單1_dgv.Rows(i).Cells(17).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(17).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(18).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(18).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    等於100 = 等於100 + 1
                End If

                If 等於100 > (可沖天數_nud.Value - 休假天數_nud.Value) + 1 Then
                    Exit For
                End If

                Randomize()
                ' Pair 19/20 uses SSR3 with the offset of 5.
                A = SSR3.Next(1, 100)
                If A < (休假比例_nud.Value + 5) Then
                    If 清單1_dgv.Rows(i).Cells(19).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(19).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(20).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(20).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    等於100 = 等於100 + 1
                End If

                If 等於100 > (可沖天數_nud.Value - 休假天數_nud.Value) + 1 Then
                    Exit For
                End If

                Randomize()
                A = SSR4.Next(1, 100)
                If A < (休假比例_nud.Value + 5) Then
                    If 清單1_dgv.Rows(i).Cells(21).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(21).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(22).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(22).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    等於100 = 等於100 + 1
                End If

                If 等於100 > (可沖天數_nud.Value - 休假天數_nud.Value) + 1 Then
                    Exit For
                End If

                Randomize()
                A = SSR5.Next(1, 100)
                If A < (休假比例_nud.Value + 5) Then
                    If 清單1_dgv.Rows(i).Cells(23).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(23).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(24).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(24).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    等於100 = 等於100 + 1
                End If

                If 等於100 > (可沖天數_nud.Value - 休假天數_nud.Value) + 1 Then
                    Exit For
                End If

                Randomize()
                ' Pair 25/26 is followed by the SSR7 draw for 27/28, as in the band below.
                A = SSR6.Next(1, 100)
                If A < (休假比例_nud.Value + 5) Then
                    If 清單1_dgv.Rows(i).Cells(25).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(25).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(26).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(26).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    等於100 = 等於100 + 1
                End If

                If 等於100 > (可沖天數_nud.Value - 休假天數_nud.Value) + 1 Then
                    Exit For
                End If

                Randomize()
                A = SSR7.Next(1, 100)
                ' Here 27/28 use ratio minus 30. For example, 80 gives A < 50 (49 of 99 pass) and
                ' 90 gives A < 60 (59 pass).
                If A < (休假比例_nud.Value - 30) Then
                    If 清單1_dgv.Rows(i).Cells(27).Value = "" Then
                        AUTO時段1()
                        清單1_dgv.Rows(i).Cells(27).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(i).Cells(28).Value = "" Then
                        AUTO時段2()
                        清單1_dgv.Rows(i).Cells(28).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    等於100 = 等於100 + 1
                End If

                ' This is the final stop check for the band; otherwise the loop continues to the
                ' next row.
                If 等於100 > (可沖天數_nud.Value - 休假天數_nud.Value) + 1 Then
                    Exit For
                End If

            ElseIf (休假比例_nud.Value = 100) Then
                ' At exactly 100 there are no draws, no counter and no stop. Every empty cell in
                ' columns 15 to 28 is filled on every row, always alternating AUTO時段1 for odd
                ' columns and AUTO時段2 for even ones. A ratio above 100 matches no branch and fills
                ' nothing.
                If 清單1_dgv.Rows(i).Cells(15).Value = "" Then
                    AUTO時段1()
                    清單1_dgv.Rows(i).Cells(15).Value = AUTO時
                    AUTO舊1 = AUTO時
                End If
                If 清單1_dgv.Rows(i).Cells(16).Value = "" Then
                    AUTO時段2()
                    清單1_dgv.Rows(i).Cells(16).Value = AUTO時
                    AUTO舊2 = AUTO時
                End If
                If 清單1_dgv.Rows(i).Cells(17).Value = "" Then
                    AUTO時段1()
                    清單1_dgv.Rows(i).Cells(17).Value = AUTO時
                    AUTO舊1 = AUTO時
                End If
                If 清單1_dgv.Rows(i).Cells(18).Value = "" Then
                    AUTO時段2()
                    清單1_dgv.Rows(i).Cells(18).Value = AUTO時
                    AUTO舊2 = AUTO時
                End If
                If 清單1_dgv.Rows(i).Cells(19).Value = "" Then
                    AUTO時段1()
                    清單1_dgv.Rows(i).Cells(19).Value = AUTO時
                    AUTO舊1 = AUTO時
                End If
                If 清單1_dgv.Rows(i).Cells(20).Value = "" Then
                    AUTO時段2()
                    清單1_dgv.Rows(i).Cells(20).Value = AUTO時
                    AUTO舊2 = AUTO時
                End If
                If 清單1_dgv.Rows(i).Cells(21).Value = "" Then
                    AUTO時段1()
                    清單1_dgv.Rows(i).Cells(21).Value = AUTO時
                    AUTO舊1 = AUTO時
                End If
                If 清單1_dgv.Rows(i).Cells(22).Value = "" Then
                    AUTO時段2()
                    清單1_dgv.Rows(i).Cells(22).Value = AUTO時
                    AUTO舊2 = AUTO時
                End If
                If 清單1_dgv.Rows(i).Cells(23).Value = "" Then
                    AUTO時段1()
                    清單1_dgv.Rows(i).Cells(23).Value = AUTO時
                    AUTO舊1 = AUTO時
                End If
                If 清單1_dgv.Rows(i).Cells(24).Value = "" Then
                    AUTO時段2()
                    清單1_dgv.Rows(i).Cells(24).Value = AUTO時
                    AUTO舊2 = AUTO時
                End If
                If 清單1_dgv.Rows(i).Cells(25).Value = "" Then
                    AUTO時段1()
                    清單1_dgv.Rows(i).Cells(25).Value = AUTO時
                    AUTO舊1 = AUTO時
                End If
                If 清單1_dgv.Rows(i).Cells(26).Value = "" Then
                    AUTO時段2()
                    清單1_dgv.Rows(i).Cells(26).Value = AUTO時
                    AUTO舊2 = AUTO時
                End If
                ' This band fills 27/28 without any draw; the lower bands reach those columns only
                ' through SSR7 or not at all.
                If 清單1_dgv.Rows(i).Cells(27).Value = "" Then
                    AUTO時段1()
                    清單1_dgv.Rows(i).Cells(27).Value = AUTO時
                    AUTO舊1 = AUTO時
                End If
                If 清單1_dgv.Rows(i).Cells(28).Value = "" Then
                    AUTO時段2()
                    清單1_dgv.Rows(i).Cells(28).Value = AUTO時
                    AUTO舊2 = AUTO時
                End If
            End If
        Next

        ' AUTO時段 runs once after the loop, whether all rows were processed, a stop check ended the
        ' loop early, the grid had no rows, or no band matched the ratio.
        AUTO時段()

    End Sub

End Class
