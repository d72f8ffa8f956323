' Generates random daily clock times for the form's grid, saves the grid's time cells, and lets
' the user drag a floating panel. AUTO時段1 and AUTO時段2 each draw a random hh:mm:ss into the shared
' AUTO時 field, retrying until it differs from AUTO舊1 or AUTO舊2. 清除_bt_Click blanks the grid's
' cells 15–28 and calls AUTO時段. 虛擬存檔_bt_Click sets PA45, calls SQL_虛擬考勤明細表刪除, joins every
' non-blank row into one comma-separated tuple list in SQL2, and then calls SQL_虛擬考勤明細表新增. Both
' buttons act only when 群組1_cb shows "HARIAN GROUP".
Partial Public Class 人員薪資_實際
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws a morning time. Next(6, 8) excludes 8, so the hour is 6 or 7. Hour 6 takes minutes
    ''' 45–58 and hour 7 takes minutes 0–2, so results fall between 06:45:00 and 07:02:59. Example:
    ''' j = 6, jj = 50, k = 7 gives "06:50:07".
    ''' </summary>
    Private Sub AUTO時段1()
        Dim r As New Random
        Dim i As Integer
        ' Makes up to 1000 draws and exits on the first value unlike AUTO舊1; if all 1000 draws
        ' match it, AUTO時 is left equal to AUTO舊1.
        For i = 1 To 1000
            Randomize()
            Dim j As Integer = r.Next(6, 8)
            Dim jj As Integer
            If j = 6 Then
                Randomize()
                jj = r.Next(45, 59)
            Else
                Randomize()
                jj = r.Next(0, 3)
            End If
            Randomize()
            Dim k As Integer = r.Next(0, 60)
            AUTO時 = String.Format("{0:00}:{1:00}:{2:00}", j, jj, k)
            If AUTO舊1 = AUTO時 Then
            Else
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Draws an evening time whose window depends on 加班_nud: 1 gives hour 16 or 17, 2 gives hour 18
    ''' or 19, and 3 gives hour 19 or 20. The first hour of each pair takes minutes 55–58 and the
    ''' second takes minutes 0–14. Example: value 2, j = 19, jj = 3, k = 40 gives "19:03:40".
    ''' </summary>
    Private Sub AUTO時段2()
        Dim r As New Random
        Dim i As Integer
        ' These are declared outside the loop and start at 0, so for a 加班_nud value other than 1–3
        ' neither is ever assigned and every draw is "00:00:ss".
        Dim j As Integer
        Dim jj As Integer
        For i = 1 To 1000
            If 加班_nud.Value = 1 Then
                Randomize()
                j = r.Next(16, 18)
            ElseIf 加班_nud.Value = 2 Then
                Randomize()
                j = r.Next(18, 20)
            ElseIf 加班_nud.Value = 3 Then
                Randomize()
                j = r.Next(19, 21)
            End If
            If 加班_nud.Value = 1 Then
                If j = 16 Then
                    Randomize()
                    jj = r.Next(55, 59)
                Else
                    Randomize()
                    jj = r.Next(0, 15)
                End If
            ElseIf 加班_nud.Value = 2 Then
                If j = 18 Then
                    Randomize()
                    jj = r.Next(55, 59)
                Else
                    Randomize()
                    jj = r.Next(0, 15)
                End If
            ElseIf 加班_nud.Value = 3 Then
                If j = 19 Then
                    Randomize()
                    jj = r.Next(55, 59)
                Else
                    Randomize()
                    jj = r.Next(0, 15)
                End If
            End If
            Randomize()
            Dim k As Integer = r.Next(0, 60)
            AUTO時 = String.Format("{0:00}:{1:00}:{2:00}", j, jj, k)
            ' Uses the same retry rule as AUTO時段1, but compares against AUTO舊2.
            If AUTO舊2 = AUTO時 Then
            Else
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Sets cells 15–28 of every row to empty strings and then calls AUTO時段. Any other group gets
    ''' only the localized message looked up with "H611-110-" plus 語言.
    ''' </summary>
    Private Sub 清除_bt_Click(sender As Object, e As EventArgs)
        If 群組1_cb.Text <> "HARIAN GROUP" Then
            MsgBox(全域變數.系統語言字典("H611-110-" + 語言))
        Else
            For i = 0 To 清單1_dgv.Rows.Count - 1
                清單1_dgv.Rows(i).Cells(15).Value = ""
                清單1_dgv.Rows(i).Cells(16).Value = ""
                清單1_dgv.Rows(i).Cells(17).Value = ""
                清單1_dgv.Rows(i).Cells(18).Value = ""
                清單1_dgv.Rows(i).Cells(19).Value = ""
                清單1_dgv.Rows(i).Cells(20).Value = ""
                清單1_dgv.Rows(i).Cells(21).Value = ""
                清單1_dgv.Rows(i).Cells(22).Value = ""
                清單1_dgv.Rows(i).Cells(23).Value = ""
                清單1_dgv.Rows(i).Cells(24).Value = ""
                清單1_dgv.Rows(i).Cells(25).Value = ""
                清單1_dgv.Rows(i).Cells(26).Value = ""
                清單1_dgv.Rows(i).Cells(27).Value = ""
                清單1_dgv.Rows(i).Cells(28).Value = ""
            Next
            AUTO時段()
        End If
    End Sub
    ''' <summary>
    ''' Saves only when at least one row has a non-empty value in cells 15–28; otherwise it shows
    ''' the message keyed "H611-121-" plus 語言.
    ''' </summary>
    Private Sub 虛擬存檔_bt_Click(sender As Object, e As EventArgs)
        If 群組1_cb.Text <> "HARIAN GROUP" Then
            MsgBox(全域變數.系統語言字典("H611-110-" + 語言))
        Else
            Dim 確認存檔 As Boolean = False
            For i = 0 To 清單1_dgv.Rows.Count - 1
                ' A row counts as blank only when all fourteen cells 15–28 are empty. ToString
                ' needs each Value to be non-Nothing, which holds after 清除 writes empty strings.
                If 清單1_dgv.Rows(i).Cells(15).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(20).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(25).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(16).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(21).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(26).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(17).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(22).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(27).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(18).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(23).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(28).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(19).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(24).Value.ToString = "" Then
                Else
                    確認存檔 = True
                End If
            Next
            If 確認存檔 = True Then
                Dim K1 As String
                Dim 首筆 As Boolean = True
                ' PA45 is set before SQL_虛擬考勤明細表刪除 runs, and the same 星1_bt.Text is also written
                ' as the last value of every tuple.
                PA45 = 星1_bt.Text
                Call SQL_虛擬考勤明細表刪除()

                ' The second pass repeats the blank test, so only rows that are non-blank
                ' contribute a tuple.
                For i = 0 To 清單1_dgv.Rows.Count - 1
                    If 清單1_dgv.Rows(i).Cells(15).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(20).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(25).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(16).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(21).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(26).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(17).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(22).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(27).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(18).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(23).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(28).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(19).Value.ToString = "" And 清單1_dgv.Rows(i).Cells(24).Value.ToString = "" Then
                    Else
                        ' Builds a 16-value tuple: cell 50, then cells 15 through 28 in order,
                        ' then 星1_bt.Text, each escaped by SQL文字 and given an N prefix. The
                        ' literal spans lines, so its line breaks and indentation become part of
                        ' SQL2.
                        K1 = "(N'" + SQL文字(清單1_dgv.Rows(i).Cells(50).Value.ToString) + "', N'" + SQL文字(清單1_dgv.Rows(i).Cells(15).Value.ToString) + "', N'" + SQL文字(清單1_dgv.Rows(i).Cells(16).Value.ToString) + "', 
                        N'" + SQL文字(清單1_dgv.Rows(i).Cells(17).Value.ToString) + "', N'" + SQL文字(清單1_dgv.Rows(i).Cells(18).Value.ToString) + "', N'" + SQL文字(清單1_dgv.Rows(i).Cells(19).Value.ToString) + "', 
                        N'" + SQL文字(清單1_dgv.Rows(i).Cells(20).Value.ToString) + "', N'" + SQL文字(清單1_dgv.Rows(i).Cells(21).Value.ToString) + "', N'" + SQL文字(清單1_dgv.Rows(i).Cells(22).Value.ToString) + "', 
                        N'" + SQL文字(清單1_dgv.Rows(i).Cells(23).Value.ToString) + "', N'" + SQL文字(清單1_dgv.Rows(i).Cells(24).Value.ToString) + "', N'" + SQL文字(清單1_dgv.Rows(i).Cells(25).Value.ToString) + "', 
                        N'" + SQL文字(清單1_dgv.Rows(i).Cells(26).Value.ToString) + "', N'" + SQL文字(清單1_dgv.Rows(i).Cells(27).Value.ToString) + "', N'" + SQL文字(清單1_dgv.Rows(i).Cells(28).Value.ToString) + "', 
                        N'" + SQL文字(星1_bt.Text) + "')"

                        ' 首筆 keeps the comma off the first tuple, so rows A and B yield "(A),(B)".
                        ' Because at least one row is non-blank here, SQL2 is freshly assigned and
                        ' holds only this list when the insert routine is called.
                        If 首筆 Then
                            SQL2 = K1
                            首筆 = False
                        Else
                            SQL2 = SQL2 + "," + K1
                        End If
                    End If
                Next

                ' Set_使用者清單 runs after the insert call, and then the message keyed "H509-126-"
                ' plus 語言 is shown.
                Call SQL_虛擬考勤明細表新增()
                Call Set_使用者清單()

                MsgBox(全域變數.系統語言字典("H509-126-" + 語言))
            Else
                MsgBox(全域變數.系統語言字典("H611-121-" + 語言))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Doubles each apostrophe so a value fits inside an N'…' literal; for example, it's becomes
    ''' it''s. Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function SQL文字(ByVal 值 As String) As String
        If 值 Is Nothing Then Return ""
        Return 值.Replace("'", "''")
    End Function
    ''' <summary>
    ''' A left-button press records the grip point and starts a drag; other buttons never set drag,
    ''' so they never move the panel.
    ''' </summary>
    Private Sub 視窗3_pl_MouseDown(sender As Object, e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Return
        OldX = e.X
        OldY = e.Y
        drag = True
    End Sub
    ''' <summary>
    ''' Adds the pointer's shift from the recorded grip point to the panel's position on each move
    ''' while drag is set.
    ''' </summary>
    Private Sub 視窗3_pl_MouseMove(sender As Object, e As MouseEventArgs)
        If drag = False Then Return
        視窗3_pl.Left += e.X - OldX
        視窗3_pl.Top += e.Y - OldY
    End Sub
    Private Sub 視窗3_pl_MouseUp(sender As Object, e As MouseEventArgs)
        drag = False
    End Sub
    ''' <summary>
    ''' Label11 shares OldX, OldY and drag with the panel handlers and moves the same 視窗3_pl, so
    ''' pressing on the label drags the panel as well.
    ''' </summary>
    Private Sub Label11_MouseDown(sender As Object, e As MouseEventArgs)
        If e.Button <> MouseButtons.Left Then Return
        OldX = e.X
        OldY = e.Y
        drag = True
    End Sub
    Private Sub Label11_MouseMove(sender As Object, e As MouseEventArgs)
        If drag = False Then Return
        視窗3_pl.Left += e.X - OldX
        視窗3_pl.Top += e.Y - OldY
    End Sub
    Private Sub Label11_MouseUp(sender As Object, e As MouseEventArgs)
        drag = False
    End Sub
End Class
