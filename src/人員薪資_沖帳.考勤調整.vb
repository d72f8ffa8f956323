Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports System.Data.OleDb
Partial Public Class 人員薪資_沖帳
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the empty clock cells of each grid row in column pairs (15,16) through (25,26), plus
    ''' (27,28) in the upper bands. Whether a slot is filled is drawn at random, using a threshold
    ''' built from 休假比例_nud. A counter tracks the slots drawn, and once it passes the band's limit
    ''' the rest of the grid is left untouched.
    ''' </summary>
    Private Sub 考勤調整_bt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Generators built in the same clock tick share a seed, so each after the first is seeded
        ' from the first.
        Dim RandomClass As New Random
        ' Besides seeding the six other generators, RandomClass also draws for the first pair
        ' (15,16), so these six Next calls advance it before its first draw in the loop.
        Dim RandomClass1 As New Random(RandomClass.Next)
        Dim RandomClass2 As New Random(RandomClass.Next)
        ' Each generator serves one cell pair: RandomClass for 15/16, RandomClass1 for 17/18,
        ' RandomClass2 for 19/20, RandomClass3 for 21/22, RandomClass4 for 23/24 and RandomClass5
        ' for 25/26.
        Dim RandomClass3 As New Random(RandomClass.Next)
        Dim RandomClass4 As New Random(RandomClass.Next)
        Dim RandomClass5 As New Random(RandomClass.Next)
        ' RandomClass6 is read only in the 60 to 80 and 80 to 100 bands, where it decides the pair
        ' (27,28).
        Dim RandomClass6 As New Random(RandomClass.Next)
        ' RandomNumber holds only the latest draw. Each slot overwrites it before its own
        ' comparison, so no value carries from one slot to the next.
        Dim RandomNumber As Integer
        Dim l As Integer
        ' c1 to c5 are locals, so every click starts them at 0. Each belongs to one band and
        ' counts only the passing draws made in rows handled by that band.
        Dim c1 As Integer
        Dim c2 As Integer
        Dim c3 As Integer
        Dim c4 As Integer
        Dim c5 As Integer
        ' Only the "HARIAN GROUP" text continues. Any other group shows the message and exits, and
        ' the button the user picks in the OK/Cancel box is not used.
        If 群組1_cb.Text = "HARIAN GROUP" Then
            ' The jump lands where control would arrive after End If anyway, so it acts like an
            ' empty Then branch.
            GoTo tmg
        Else
            ' The message text comes from 系統語言字典, keyed by the fixed code H611-110- joined to the
            ' current 語言 value.
            MsgBox(系統語言字典("H611-110-" & 語言), vbOKCancel)
            ' Leaving here happens before 清除_bt.PerformClick and the final AUTO時段 call, so for any
            ' other group the grid is neither cleared nor filled, and AUTO時段 does not run.
            Exit Sub
        End If
' The clear button's handler runs first, so the empty-cell checks below see the grid as that
' handler leaves it.
tmg:
        清除_bt.PerformClick()
        ' An empty grid gives no pass of the loop, so only AUTO時段 is called.
        For l = 0 To 清單1_dgv.Rows.Count - 1 Step 1
            ' The band is chosen once per row from the percentage. A value of 0 matches no band,
            ' so no cell is filled. A fractional value above 99 and below 100 also matches no
            ' band. A boundary value goes to the higher band, so 20 uses the +25 band.
            If 休假比例_nud.Value > 0 And 休假比例_nud.Value < 20 Then
                ' Band one covers values strictly between 0 and 20, so its threshold runs from
                ' just above 45 (45.5 at 0.5) up to 64.9 at 19.9.
                Randomize()
                ' Random.Next(1, 100) excludes the upper bound and returns 1 to 99, so a threshold
                ' of T passes T - 1 values out of 99. With 休假比例 = 10 the threshold is 55, so 54/99
                ' of the draws fill the slot.
                RandomNumber = RandomClass.Next(1, 100)
                ' 休假比例_nud.Value is a Decimal, so the threshold can be fractional. With 10.5 it is
                ' 55.5, values 1 to 55 pass, and the pass rate is 55/99.
                If RandomNumber < 休假比例_nud.Value + 45 Then
                    ' A cell that already has a value is kept. Under VB string comparison a
                    ' Nothing value also equals "", so cells that were never set are filled as
                    ' well.
                    If 清單1_dgv.Rows(l).Cells(15).Value = "" Then
                        ' AUTO時段1 is expected to leave its result in AUTO時. The cell takes
                        ' whatever AUTO時 holds right after the call.
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(15).Value = AUTO時
                        ' AUTO舊1 is overwritten after every first-of-pair fill, across all rows,
                        ' so it always holds the most recently written first-of-pair value. AUTO舊2
                        ' plays the same role for the second cell of each pair.
                        AUTO舊1 = AUTO時
                    End If
                    ' The second cell is checked on its own. In a row where cell 15 already had a
                    ' value and cell 16 was empty, only cell 16 is filled, and the pass is still
                    ' counted once.
                    If 清單1_dgv.Rows(l).Cells(16).Value = "" Then
                        ' When the first cell of the pair was just filled, AUTO舊1 already holds
                        ' that value by this call. AUTO舊2 still holds the previous pair's second
                        ' value.
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(16).Value = AUTO時
                        ' AUTO舊2 changes only when cell 16 is actually written. A cell that is
                        ' skipped leaves the earlier AUTO舊2 in place.
                        AUTO舊2 = AUTO時
                    End If
                    ' The counter goes up whenever the draw passes, even if both cells already had
                    ' values and nothing was written. It is never reset between rows, so it counts
                    ' drawn slots across the whole grid.
                    c1 = c1 + 1
                End If
                ' Exit For leaves the row loop, not just this row, so every later row stays as it
                ' is. The check runs after every slot, drawn or not. With 可沖天數 = 26 and 休假天數 = 4
                ' the limit is 32, and the loop stops once c1 reaches 33.
                If c1 > 可沖天數_nud.Value - 休假天數_nud.Value + 10 Then
                    ' If 休假天數 exceeds 可沖天數 by more than 10, for example 0 and 12, the limit is -2.
                    ' The counter of 0 already exceeds it, so the loop exits at this first check,
                    ' after only row 0's first slot has been tried.
                    Exit For
                End If

                ' Slots in a row are tried in column order. When the limit is hit partway through
                ' a row, only that row's earlier slots can have been filled.
                Randomize()
                ' Each of the six slot positions in a row draws from its own Random instance. The
                ' same instance is used for that position in every band.
                RandomNumber = RandomClass1.Next(1, 100)
                ' Slot two repeats slot one's test with the same threshold, so every slot in this
                ' band has the same chance of passing.
                If RandomNumber < 休假比例_nud.Value + 45 Then
                    ' Odd columns (15, 17, ... 27) always take their value from AUTO時段1, and even
                    ' columns (16, 18, ... 28) always take theirs from AUTO時段2, in every band.
                    If 清單1_dgv.Rows(l).Cells(17).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(17).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(18).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(18).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    ' A row in this band can add at most 5 to c1, one per slot. Ten rows could
                    ' therefore reach 50 passes if the limit did not stop the loop first.
                    c1 = c1 + 1
                End If
                If c1 > 可沖天數_nud.Value - 休假天數_nud.Value + 10 Then
                    ' Leaving here also skips the remaining slots of row l, not only the rows
                    ' after it. Control goes straight to the AUTO時段 call.
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass2.Next(1, 100)
                If RandomNumber < 休假比例_nud.Value + 45 Then
                    If 清單1_dgv.Rows(l).Cells(19).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(19).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(20).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(20).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c1 = c1 + 1
                End If
                ' The limit is recomputed from both controls at every check. Because the test is a
                ' strict greater-than, a limit of L allows L + 1 passes in total before the exit.
                If c1 > 可沖天數_nud.Value - 休假天數_nud.Value + 10 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass3.Next(1, 100)
                If RandomNumber < 休假比例_nud.Value + 45 Then
                    If 清單1_dgv.Rows(l).Cells(21).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(21).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(22).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(22).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c1 = c1 + 1
                End If
                If c1 > 可沖天數_nud.Value - 休假天數_nud.Value + 10 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass4.Next(1, 100)
                ' With 休假比例 = 15 the threshold is 60, so each of these slots passes on draws 1 to
                ' 59.
                If RandomNumber < 休假比例_nud.Value + 45 Then
                    If 清單1_dgv.Rows(l).Cells(23).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(23).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(24).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(24).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c1 = c1 + 1
                End If
                If c1 > 可沖天數_nud.Value - 休假天數_nud.Value + 10 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass5.Next(1, 100)
                ' This is the last slot in band one. Cells 27 and 28 are never touched when the
                ' percentage is below 60.
                If RandomNumber < 休假比例_nud.Value + 45 Then
                    If 清單1_dgv.Rows(l).Cells(25).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(25).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(26).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(26).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c1 = c1 + 1
                End If
                If c1 > 可沖天數_nud.Value - 休假天數_nud.Value + 10 Then
                    Exit For
                End If

            ElseIf 休假比例_nud.Value >= 20 And 休假比例_nud.Value < 40 Then
                ' At 20 the threshold drops to 45, below the 64 that 19 gets in the band beneath.
                ' Moving from 19 to 20 lowers the pass chance from 63/99 to 44/99.
                Randomize()
                RandomNumber = RandomClass.Next(1, 100)
                ' In this band the threshold is the percentage + 25. With 休假比例 = 30 the threshold
                ' is 55, so values 1 to 54 pass.
                If RandomNumber < 休假比例_nud.Value + 25 Then
                    If 清單1_dgv.Rows(l).Cells(15).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(15).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(16).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(16).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    ' c2 starts at 0, and only this band adds to it, so passes counted in c1 or
                    ' any other counter do not bring this band closer to its limit.
                    c2 = c2 + 1
                End If
                ' The allowance added to the limit shrinks as the band rises: +10, +7, +5, +3, +1.
                ' With 可沖天數 = 26 and 休假天數 = 4 the loop here stops when c2 reaches 30.
                If c2 > 可沖天數_nud.Value - 休假天數_nud.Value + 7 Then
                    ' With 可沖天數 = 20 and 休假天數 = 2 the limit is 25, so the 26th passing draw in
                    ' this band ends the loop.
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass1.Next(1, 100)
                ' At 39.5 the threshold is 64.5, so values 1 to 64 pass, a rate of 64/99.
                If RandomNumber < 休假比例_nud.Value + 25 Then
                    If 清單1_dgv.Rows(l).Cells(17).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(17).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(18).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(18).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c2 = c2 + 1
                End If
                If c2 > 可沖天數_nud.Value - 休假天數_nud.Value + 7 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass2.Next(1, 100)
                If RandomNumber < 休假比例_nud.Value + 25 Then
                    If 清單1_dgv.Rows(l).Cells(19).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(19).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(20).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(20).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c2 = c2 + 1
                End If
                ' A row here can also add up to five to c2, because this band has no (27,28) slot.
                If c2 > 可沖天數_nud.Value - 休假天數_nud.Value + 7 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass3.Next(1, 100)
                ' At 25 the threshold is 50, so 49 of the 99 possible draws pass in this slot.
                If RandomNumber < 休假比例_nud.Value + 25 Then
                    If 清單1_dgv.Rows(l).Cells(21).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(21).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(22).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(22).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c2 = c2 + 1
                End If
                If c2 > 可沖天數_nud.Value - 休假天數_nud.Value + 7 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass4.Next(1, 100)
                If RandomNumber < 休假比例_nud.Value + 25 Then
                    If 清單1_dgv.Rows(l).Cells(23).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(23).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(24).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(24).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c2 = c2 + 1
                End If
                If c2 > 可沖天數_nud.Value - 休假天數_nud.Value + 7 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass5.Next(1, 100)
                If RandomNumber < 休假比例_nud.Value + 25 Then
                    If 清單1_dgv.Rows(l).Cells(25).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(25).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(26).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(26).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c2 = c2 + 1
                End If
                If c2 > 可沖天數_nud.Value - 休假天數_nud.Value + 7 Then
                    Exit For
                End If

            ElseIf 休假比例_nud.Value >= 40 And 休假比例_nud.Value < 60 Then
                ' At 40 the threshold is 55, against 64 at 39 in the band below, so the pass
                ' chance drops from 63/99 to 54/99.
                Randomize()
                RandomNumber = RandomClass.Next(1, 100)
                ' With 休假比例 = 50 the threshold is 65, so 64/99 of the draws pass.
                If RandomNumber < 休假比例_nud.Value + 15 Then
                    If 清單1_dgv.Rows(l).Cells(15).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(15).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(16).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(16).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c3 = c3 + 1
                End If
                ' With 可沖天數 = 26 and 休假天數 = 4 the loop stops when c3 reaches 28.
                If c3 > 可沖天數_nud.Value - 休假天數_nud.Value + 5 Then
                    ' With 可沖天數 = 22 and 休假天數 = 0 the limit is 27, so the 28th pass ends the loop.
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass1.Next(1, 100)
                If RandomNumber < 休假比例_nud.Value + 15 Then
                    If 清單1_dgv.Rows(l).Cells(17).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(17).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(18).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(18).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c3 = c3 + 1
                End If
                If c3 > 可沖天數_nud.Value - 休假天數_nud.Value + 5 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass2.Next(1, 100)
                ' At 45 the threshold is 60, so draws 1 to 59 pass.
                If RandomNumber < 休假比例_nud.Value + 15 Then
                    If 清單1_dgv.Rows(l).Cells(19).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(19).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(20).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(20).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c3 = c3 + 1
                End If
                If c3 > 可沖天數_nud.Value - 休假天數_nud.Value + 5 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass3.Next(1, 100)
                If RandomNumber < 休假比例_nud.Value + 15 Then
                    If 清單1_dgv.Rows(l).Cells(21).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(21).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(22).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(22).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c3 = c3 + 1
                End If
                If c3 > 可沖天數_nud.Value - 休假天數_nud.Value + 5 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass4.Next(1, 100)
                If RandomNumber < 休假比例_nud.Value + 15 Then
                    If 清單1_dgv.Rows(l).Cells(23).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(23).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(24).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(24).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c3 = c3 + 1
                End If
                If c3 > 可沖天數_nud.Value - 休假天數_nud.Value + 5 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass5.Next(1, 100)
                ' This is the last slot in the 40 to 60 band, so a row here adds at most five to
                ' c3.
                If RandomNumber < 休假比例_nud.Value + 15 Then
                    If 清單1_dgv.Rows(l).Cells(25).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(25).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(26).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(26).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c3 = c3 + 1
                End If
                If c3 > 可沖天數_nud.Value - 休假天數_nud.Value + 5 Then
                    Exit For
                End If

            ElseIf 休假比例_nud.Value >= 60 And 休假比例_nud.Value < 80 Then
                ' At 60 the threshold is 70, below the 74 that 59 gets, so the pass rate falls
                ' from 73/99 to 69/99.
                Randomize()
                RandomNumber = RandomClass.Next(1, 100)
                ' With 休假比例 = 70 the threshold is 80, so 79/99 of the draws pass.
                If RandomNumber < 休假比例_nud.Value + 10 Then
                    If 清單1_dgv.Rows(l).Cells(15).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(15).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(16).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(16).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c4 = c4 + 1
                End If
                ' With 可沖天數 = 26 and 休假天數 = 4 the loop stops when c4 reaches 26.
                If c4 > 可沖天數_nud.Value - 休假天數_nud.Value + 3 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass1.Next(1, 100)
                ' At 79 the threshold is 89, so 88 of the 99 draws pass in each of the five main
                ' slots.
                If RandomNumber < 休假比例_nud.Value + 10 Then
                    If 清單1_dgv.Rows(l).Cells(17).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(17).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(18).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(18).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    ' In this band a row can add up to six to c4: five from the pairs 15 to 26 and
                    ' one from (27,28).
                    c4 = c4 + 1
                End If
                If c4 > 可沖天數_nud.Value - 休假天數_nud.Value + 3 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass2.Next(1, 100)
                If RandomNumber < 休假比例_nud.Value + 10 Then
                    If 清單1_dgv.Rows(l).Cells(19).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(19).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(20).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(20).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c4 = c4 + 1
                End If
                If c4 > 可沖天數_nud.Value - 休假天數_nud.Value + 3 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass3.Next(1, 100)
                ' At 65 the threshold is 75, so 74 of the 99 draws pass.
                If RandomNumber < 休假比例_nud.Value + 10 Then
                    If 清單1_dgv.Rows(l).Cells(21).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(21).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(22).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(22).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c4 = c4 + 1
                End If
                If c4 > 可沖天數_nud.Value - 休假天數_nud.Value + 3 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass4.Next(1, 100)
                If RandomNumber < 休假比例_nud.Value + 10 Then
                    If 清單1_dgv.Rows(l).Cells(23).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(23).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(24).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(24).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c4 = c4 + 1
                End If
                If c4 > 可沖天數_nud.Value - 休假天數_nud.Value + 3 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass5.Next(1, 100)
                If RandomNumber < 休假比例_nud.Value + 10 Then
                    If 清單1_dgv.Rows(l).Cells(25).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(25).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(26).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(26).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c4 = c4 + 1
                End If
                If c4 > 可沖天數_nud.Value - 休假天數_nud.Value + 3 Then
                    Exit For
                End If

                Randomize()
                ' Pair (27,28) is only considered from this band upward, and it uses a seventh
                ' Random instance.
                RandomNumber = RandomClass6.Next(1, 100)
                ' This threshold is the percentage minus 48, so it stays low. With 休假比例 = 60 only
                ' values 1 to 11 pass, and with 79 values 1 to 30 pass.
                If RandomNumber < 休假比例_nud.Value - 48 Then
                    ' The draw for (27,28) has its own generator and a much lower threshold. A row
                    ' can fill this pair even when every earlier slot in that row failed its draw,
                    ' and the reverse is also possible.
                    If 清單1_dgv.Rows(l).Cells(27).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(27).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(28).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(28).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    ' A pass on pair (27,28) counts toward the same c4 limit as the other five
                    ' pairs.
                    c4 = c4 + 1
                End If
                ' This is the last check in the row. A row that ends under the limit moves on to
                ' the next row, and c4 carries over.
                If c4 > 可沖天數_nud.Value - 休假天數_nud.Value + 3 Then
                    Exit For
                End If

            ElseIf 休假比例_nud.Value >= 80 And 休假比例_nud.Value < 100 Then
                ' This band takes every value from 80 up to but not including 100, including
                ' fractional ones such as 99.5. At 80 the threshold is 85, against 89 at 79, so
                ' the rate drops from 88/99 to 84/99.
                Randomize()
                RandomNumber = RandomClass.Next(1, 100)
                ' With 休假比例 = 90 the threshold is 95, so 94/99 of the draws pass.
                If RandomNumber < 休假比例_nud.Value + 5 Then
                    If 清單1_dgv.Rows(l).Cells(15).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(15).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(16).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(16).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c5 = c5 + 1
                End If
                ' The limit has only +1 here. With 可沖天數 = 26 and 休假天數 = 4 the loop stops when c5
                ' reaches 24.
                If c5 > 可沖天數_nud.Value - 休假天數_nud.Value + 1 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass1.Next(1, 100)
                ' From 95 upward the threshold is at least 100, above the largest draw of 99.
                ' Every one of the five main slots then passes, and only the c5 limit stops the
                ' filling.
                If RandomNumber < 休假比例_nud.Value + 5 Then
                    If 清單1_dgv.Rows(l).Cells(17).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(17).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(18).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(18).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c5 = c5 + 1
                End If
                If c5 > 可沖天數_nud.Value - 休假天數_nud.Value + 1 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass2.Next(1, 100)
                ' At 85 the threshold is 90, so 89 of the 99 draws pass.
                If RandomNumber < 休假比例_nud.Value + 5 Then
                    If 清單1_dgv.Rows(l).Cells(19).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(19).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(20).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(20).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c5 = c5 + 1
                End If
                ' If 休假天數 equals 可沖天數 the limit is 1, so the loop stops at the second pass in this
                ' band.
                If c5 > 可沖天數_nud.Value - 休假天數_nud.Value + 1 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass3.Next(1, 100)
                If RandomNumber < 休假比例_nud.Value + 5 Then
                    If 清單1_dgv.Rows(l).Cells(21).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(21).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(22).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(22).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c5 = c5 + 1
                End If
                If c5 > 可沖天數_nud.Value - 休假天數_nud.Value + 1 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass4.Next(1, 100)
                If RandomNumber < 休假比例_nud.Value + 5 Then
                    If 清單1_dgv.Rows(l).Cells(23).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(23).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(24).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(24).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c5 = c5 + 1
                End If
                If c5 > 可沖天數_nud.Value - 休假天數_nud.Value + 1 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass5.Next(1, 100)
                If RandomNumber < 休假比例_nud.Value + 5 Then
                    If 清單1_dgv.Rows(l).Cells(25).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(25).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(26).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(26).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    c5 = c5 + 1
                End If
                If c5 > 可沖天數_nud.Value - 休假天數_nud.Value + 1 Then
                    Exit For
                End If

                Randomize()
                RandomNumber = RandomClass6.Next(1, 100)
                ' With 休假比例 = 80 the threshold is 50, so values 1 to 49 pass. At 99 the threshold
                ' is 69.
                If RandomNumber < 休假比例_nud.Value - 30 Then
                    ' Unlike the five main slots, this pair still depends on the draw even at 99,
                    ' where the threshold of 69 lets 68 of the 99 draws pass.
                    If 清單1_dgv.Rows(l).Cells(27).Value = "" Then
                        Call AUTO時段1()
                        清單1_dgv.Rows(l).Cells(27).Value = AUTO時
                        AUTO舊1 = AUTO時
                    End If
                    If 清單1_dgv.Rows(l).Cells(28).Value = "" Then
                        Call AUTO時段2()
                        清單1_dgv.Rows(l).Cells(28).Value = AUTO時
                        AUTO舊2 = AUTO時
                    End If
                    ' c5 can rise by six per row. With a limit of 23 (可沖天數 = 26, 休假天數 = 4), the
                    ' earliest the loop can stop is on the last slot of the fourth row.
                    c5 = c5 + 1
                End If
                If c5 > 可沖天數_nud.Value - 休假天數_nud.Value + 1 Then
                    Exit For
                End If

            ElseIf 休假比例_nud.Value = 100 Then
                ' At exactly 100 there is no draw, counter or limit. Every empty cell from 15 to
                ' 28 is filled in every row, and the loop never exits early.
                If 清單1_dgv.Rows(l).Cells(15).Value = "" Then
                    ' Cells are filled in column order, alternating AUTO時段1 and AUTO時段2, so AUTO舊1
                    ' and AUTO舊2 can each be set up to seven times per row. Values above 100 match
                    ' no branch at all, so such rows are left as they are, as at 0.
                    Call AUTO時段1()
                    清單1_dgv.Rows(l).Cells(15).Value = AUTO時
                    AUTO舊1 = AUTO時
                End If
                If 清單1_dgv.Rows(l).Cells(16).Value = "" Then
                    Call AUTO時段2()
                    清單1_dgv.Rows(l).Cells(16).Value = AUTO時
                    AUTO舊2 = AUTO時
                End If
                If 清單1_dgv.Rows(l).Cells(17).Value = "" Then
                    Call AUTO時段1()
                    清單1_dgv.Rows(l).Cells(17).Value = AUTO時
                    AUTO舊1 = AUTO時
                End If
                If 清單1_dgv.Rows(l).Cells(18).Value = "" Then
                    Call AUTO時段2()
                    清單1_dgv.Rows(l).Cells(18).Value = AUTO時
                    AUTO舊2 = AUTO時
                End If
                If 清單1_dgv.Rows(l).Cells(19).Value = "" Then
                    Call AUTO時段1()
                    清單1_dgv.Rows(l).Cells(19).Value = AUTO時
                    AUTO舊1 = AUTO時
                End If
                If 清單1_dgv.Rows(l).Cells(20).Value = "" Then
                    Call AUTO時段2()
                    清單1_dgv.Rows(l).Cells(20).Value = AUTO時
                    AUTO舊2 = AUTO時
                End If
                If 清單1_dgv.Rows(l).Cells(21).Value = "" Then
                    Call AUTO時段1()
                    清單1_dgv.Rows(l).Cells(21).Value = AUTO時
                    AUTO舊1 = AUTO時
                End If
                If 清單1_dgv.Rows(l).Cells(22).Value = "" Then
                    Call AUTO時段2()
                    清單1_dgv.Rows(l).Cells(22).Value = AUTO時
                    AUTO舊2 = AUTO時
                End If
                If 清單1_dgv.Rows(l).Cells(23).Value = "" Then
                    Call AUTO時段1()
                    清單1_dgv.Rows(l).Cells(23).Value = AUTO時
                    AUTO舊1 = AUTO時
                End If
                If 清單1_dgv.Rows(l).Cells(24).Value = "" Then
                    Call AUTO時段2()
                    清單1_dgv.Rows(l).Cells(24).Value = AUTO時
                    AUTO舊2 = AUTO時
                End If
                If 清單1_dgv.Rows(l).Cells(25).Value = "" Then
                    Call AUTO時段1()
                    清單1_dgv.Rows(l).Cells(25).Value = AUTO時
                    AUTO舊1 = AUTO時
                End If
                If 清單1_dgv.Rows(l).Cells(26).Value = "" Then
                    Call AUTO時段2()
                    清單1_dgv.Rows(l).Cells(26).Value = AUTO時
                    AUTO舊2 = AUTO時
                End If
                ' No counter is touched in this branch, so c1 to c5 all stay at 0 through the
                ' whole loop when 休假比例 is 100.
                If 清單1_dgv.Rows(l).Cells(27).Value = "" Then
                    Call AUTO時段1()
                    清單1_dgv.Rows(l).Cells(27).Value = AUTO時
                    AUTO舊1 = AUTO時
                End If
                ' A row where every cell from 15 to 28 already had a value passes through with no
                ' AUTO call and no change to AUTO舊1 or AUTO舊2.
                If 清單1_dgv.Rows(l).Cells(28).Value = "" Then
                    Call AUTO時段2()
                    清單1_dgv.Rows(l).Cells(28).Value = AUTO時
                    ' In this branch, the last assignment to AUTO舊2 comes from cell 28 of the last
                    ' row where that cell was empty.
                    AUTO舊2 = AUTO時
                End If

            End If
        Next
        ' AUTO時段 runs once after the loop, whether the loop finished every row or left early
        ' through Exit For.
        Call AUTO時段()

    End Sub

End Class
