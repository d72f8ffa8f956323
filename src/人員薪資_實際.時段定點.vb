Imports System.Data.OleDb
Imports System.Math

Partial Public Class 人員薪資_實際
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared input and output for the three Set_時段定點 helpers: set X1 to a time text, call one
    ''' helper, then read X1 back. The helpers take no arguments and overwrite X1 in place.
    ''' </summary>
    Dim X1 As String
    ''' <summary>
    ''' Rounds X1 to the nearest whole hour, with the boundary at minute 30. Example: 08:30 and
    ''' 09:29 both become 09:00:00. Seconds are never read.
    ''' </summary>
    Private Sub Set_時段定點()

        '-----------------------------時段定點------------------------------------------
        Dim X_Hr As String = Microsoft.VisualBasic.Left(X1, 2)
        ' X1 must be "HH:mm…" with a two-digit hour and a colon at position 3. A one-digit hour
        ' such as "7:05" matches no branch, and X1 is left unchanged.
        Dim X_Min As String = Microsoft.VisualBasic.Mid(X1, 4, 2)

        ' VB's And binds tighter than Or, so each test reads (A And B) Or (C And D). And does not
        ' short-circuit, so CInt runs on every test. Empty or non-numeric minute text throws
        ' InvalidCastException.
        If X_Hr = "23" And CInt(X_Min) >= 30 Or X_Hr = "00" And CInt(X_Min) < 30 Then
            ' Times from 23:30 through 00:29 are set to 23:59:59 rather than to 00:00:00.
            X1 = "23:59:59"
        ElseIf X_Hr = "00" And CInt(X_Min) >= 30 Or X_Hr = "01" And CInt(X_Min) < 30 Then
            ' Each test joins the second half of one hour to the first half of the next, so the 24
            ' tests cover every half-hour from 00:00 to 23:59 exactly once. For 00:45, X_Hr is
            ' "00" and 45 is at least 30, so the first part is true and the result is 01:00:00.
            X1 = "01:00:00"
        ElseIf X_Hr = "01" And CInt(X_Min) >= 30 Or X_Hr = "02" And CInt(X_Min) < 30 Then
            ' Every result is eight characters with a colon at position 3, so it can go back into
            ' any of the three helpers. Passed back into this one, it comes out unchanged: minute
            ' "00" is below 30, and 23:59:59 lands in the first branch again.
            X1 = "02:00:00"
        ElseIf X_Hr = "02" And CInt(X_Min) >= 30 Or X_Hr = "03" And CInt(X_Min) < 30 Then
            X1 = "03:00:00"
        ElseIf X_Hr = "03" And CInt(X_Min) >= 30 Or X_Hr = "04" And CInt(X_Min) < 30 Then
            X1 = "04:00:00"
        ElseIf X_Hr = "04" And CInt(X_Min) >= 30 Or X_Hr = "05" And CInt(X_Min) < 30 Then
            X1 = "05:00:00"
        ElseIf X_Hr = "05" And CInt(X_Min) >= 30 Or X_Hr = "06" And CInt(X_Min) < 30 Then
            X1 = "06:00:00"
        ElseIf X_Hr = "06" And CInt(X_Min) >= 30 Or X_Hr = "07" And CInt(X_Min) < 30 Then
            X1 = "07:00:00"
        ElseIf X_Hr = "07" And CInt(X_Min) >= 30 Or X_Hr = "08" And CInt(X_Min) < 30 Then
            ' Example: for 07:45, X_Hr is "07" and X_Min is "45". 45 is at least 30, so this test
            ' matches and the result is 08:00:00. 08:10 matches through the second part and gives
            ' the same value.
            X1 = "08:00:00"
        ElseIf X_Hr = "08" And CInt(X_Min) >= 30 Or X_Hr = "09" And CInt(X_Min) < 30 Then
            X1 = "09:00:00"
        ElseIf X_Hr = "09" And CInt(X_Min) >= 30 Or X_Hr = "10" And CInt(X_Min) < 30 Then
            X1 = "10:00:00"
        ElseIf X_Hr = "10" And CInt(X_Min) >= 30 Or X_Hr = "11" And CInt(X_Min) < 30 Then
            ' Minutes are not range-checked. "10:75" gives CInt 75, which is at least 30, so it is
            ' treated as the second half of hour 10 and becomes 11:00:00.
            X1 = "11:00:00"
        ElseIf X_Hr = "11" And CInt(X_Min) >= 30 Or X_Hr = "12" And CInt(X_Min) < 30 Then
            X1 = "12:00:00"
        ElseIf X_Hr = "12" And CInt(X_Min) >= 30 Or X_Hr = "13" And CInt(X_Min) < 30 Then
            X1 = "13:00:00"
        ElseIf X_Hr = "13" And CInt(X_Min) >= 30 Or X_Hr = "14" And CInt(X_Min) < 30 Then
            X1 = "14:00:00"
        ElseIf X_Hr = "14" And CInt(X_Min) >= 30 Or X_Hr = "15" And CInt(X_Min) < 30 Then
            X1 = "15:00:00"
        ElseIf X_Hr = "15" And CInt(X_Min) >= 30 Or X_Hr = "16" And CInt(X_Min) < 30 Then
            X1 = "16:00:00"
        ElseIf X_Hr = "16" And CInt(X_Min) >= 30 Or X_Hr = "17" And CInt(X_Min) < 30 Then
            X1 = "17:00:00"
        ElseIf X_Hr = "17" And CInt(X_Min) >= 30 Or X_Hr = "18" And CInt(X_Min) < 30 Then
            X1 = "18:00:00"
        ElseIf X_Hr = "18" And CInt(X_Min) >= 30 Or X_Hr = "19" And CInt(X_Min) < 30 Then
            X1 = "19:00:00"
        ElseIf X_Hr = "19" And CInt(X_Min) >= 30 Or X_Hr = "20" And CInt(X_Min) < 30 Then
            X1 = "20:00:00"
        ElseIf X_Hr = "20" And CInt(X_Min) >= 30 Or X_Hr = "21" And CInt(X_Min) < 30 Then
            X1 = "21:00:00"
        ElseIf X_Hr = "21" And CInt(X_Min) >= 30 Or X_Hr = "22" And CInt(X_Min) < 30 Then
            X1 = "22:00:00"
        ElseIf X_Hr = "22" And CInt(X_Min) >= 30 Or X_Hr = "23" And CInt(X_Min) < 30 Then
            ' This test ends the chain. A two-digit hour outside 00–23, such as "24" with numeric
            ' minutes, matches nothing, so X1 keeps its old value rather than being rounded.
            X1 = "23:00:00"
        End If
        '-------------------------------------------------------------------------------------
    End Sub
    ''' <summary>
    ''' Rounds to the nearest hour as Set_時段定點 does, then takes one hour off. Example: 09:45 gives
    ''' 10:00, then 09:00:00, and 10:10 also gives 09:00:00.
    ''' </summary>
    Private Sub Set_時段定點_減一小時()

        '-----------------------------時段定點------------------------------------------
        Dim X_Hr As String = Microsoft.VisualBasic.Left(X1, 2)
        ' Position 3 is skipped without being checked. "0945" gives X_Hr "09" and minute text "5",
        ' so it reads as 09:05. That rounds to 09:00 and comes out here as 08:00:00.
        Dim X_Min As String = Microsoft.VisualBasic.Mid(X1, 4, 2)

        ' Across midnight the result stays on the clock face: 23:30 to 00:29 becomes 23:00:00.
        If X_Hr = "23" And CInt(X_Min) >= 30 Or X_Hr = "00" And CInt(X_Min) < 30 Then
            X1 = "23:00:00"
        ElseIf X_Hr = "00" And CInt(X_Min) >= 30 Or X_Hr = "01" And CInt(X_Min) < 30 Then
            ' 00:30 to 01:29 rounds to 01:00, and one hour back is written as "00:00:00". Set_時段定點
            ' writes 23:59:59 for its midnight band, so the two helpers spell the hour boundary
            ' differently.
            X1 = "00:00:00"
        ElseIf X_Hr = "01" And CInt(X_Min) >= 30 Or X_Hr = "02" And CInt(X_Min) < 30 Then
            X1 = "01:00:00"
        ElseIf X_Hr = "02" And CInt(X_Min) >= 30 Or X_Hr = "03" And CInt(X_Min) < 30 Then
            X1 = "02:00:00"
        ElseIf X_Hr = "03" And CInt(X_Min) >= 30 Or X_Hr = "04" And CInt(X_Min) < 30 Then
            X1 = "03:00:00"
        ElseIf X_Hr = "04" And CInt(X_Min) >= 30 Or X_Hr = "05" And CInt(X_Min) < 30 Then
            X1 = "04:00:00"
        ElseIf X_Hr = "05" And CInt(X_Min) >= 30 Or X_Hr = "06" And CInt(X_Min) < 30 Then
            X1 = "05:00:00"
        ElseIf X_Hr = "06" And CInt(X_Min) >= 30 Or X_Hr = "07" And CInt(X_Min) < 30 Then
            X1 = "06:00:00"
        ElseIf X_Hr = "07" And CInt(X_Min) >= 30 Or X_Hr = "08" And CInt(X_Min) < 30 Then
            X1 = "07:00:00"
        ElseIf X_Hr = "08" And CInt(X_Min) >= 30 Or X_Hr = "09" And CInt(X_Min) < 30 Then
            X1 = "08:00:00"
        ElseIf X_Hr = "09" And CInt(X_Min) >= 30 Or X_Hr = "10" And CInt(X_Min) < 30 Then
            ' An on-the-hour input stays in its own hour before the subtraction. So passing the
            ' result back in steps back one more hour each time: 09:00:00 becomes 08:00:00, then
            ' 07:00:00. The 23:59:59 from Set_時段定點 falls in the first branch and gives 23:00:00.
            X1 = "09:00:00"
        ElseIf X_Hr = "10" And CInt(X_Min) >= 30 Or X_Hr = "11" And CInt(X_Min) < 30 Then
            X1 = "10:00:00"
        ElseIf X_Hr = "11" And CInt(X_Min) >= 30 Or X_Hr = "12" And CInt(X_Min) < 30 Then
            X1 = "11:00:00"
        ElseIf X_Hr = "12" And CInt(X_Min) >= 30 Or X_Hr = "13" And CInt(X_Min) < 30 Then
            X1 = "12:00:00"
        ElseIf X_Hr = "13" And CInt(X_Min) >= 30 Or X_Hr = "14" And CInt(X_Min) < 30 Then
            X1 = "13:00:00"
        ElseIf X_Hr = "14" And CInt(X_Min) >= 30 Or X_Hr = "15" And CInt(X_Min) < 30 Then
            X1 = "14:00:00"
        ElseIf X_Hr = "15" And CInt(X_Min) >= 30 Or X_Hr = "16" And CInt(X_Min) < 30 Then
            X1 = "15:00:00"
        ElseIf X_Hr = "16" And CInt(X_Min) >= 30 Or X_Hr = "17" And CInt(X_Min) < 30 Then
            X1 = "16:00:00"
        ElseIf X_Hr = "17" And CInt(X_Min) >= 30 Or X_Hr = "18" And CInt(X_Min) < 30 Then
            X1 = "17:00:00"
        ElseIf X_Hr = "18" And CInt(X_Min) >= 30 Or X_Hr = "19" And CInt(X_Min) < 30 Then
            X1 = "18:00:00"
        ElseIf X_Hr = "19" And CInt(X_Min) >= 30 Or X_Hr = "20" And CInt(X_Min) < 30 Then
            X1 = "19:00:00"
        ElseIf X_Hr = "20" And CInt(X_Min) >= 30 Or X_Hr = "21" And CInt(X_Min) < 30 Then
            X1 = "20:00:00"
        ElseIf X_Hr = "21" And CInt(X_Min) >= 30 Or X_Hr = "22" And CInt(X_Min) < 30 Then
            X1 = "21:00:00"
        ElseIf X_Hr = "22" And CInt(X_Min) >= 30 Or X_Hr = "23" And CInt(X_Min) < 30 Then
            ' This is the last test. The "24:00:00" that Set_時段定點_加一小時 can produce has hour "24",
            ' so it matches no branch here and passes through unchanged instead of becoming
            ' 23:00:00.
            X1 = "22:00:00"
        End If
        '-------------------------------------------------------------------------------------
    End Sub
    ''' <summary>
    ''' Rounds to the nearest hour, then adds one hour. Example: 09:45 gives 10:00, then 11:00:00,
    ''' and 10:10 also gives 11:00:00.
    ''' </summary>
    Private Sub Set_時段定點_加一小時()

        '-----------------------------時段定點------------------------------------------
        Dim X_Hr As String = Microsoft.VisualBasic.Left(X1, 2)
        ' An X1 shorter than four characters, such as "10:", makes Mid return empty minute text.
        ' The very first CInt then throws before any assignment, so X1 keeps its value.
        Dim X_Min As String = Microsoft.VisualBasic.Mid(X1, 4, 2)

        ' 23:30 to 00:29 rounds to midnight and becomes 01:00:00.
        If X_Hr = "23" And CInt(X_Min) >= 30 Or X_Hr = "00" And CInt(X_Min) < 30 Then
            X1 = "01:00:00"
        ElseIf X_Hr = "00" And CInt(X_Min) >= 30 Or X_Hr = "01" And CInt(X_Min) < 30 Then
            X1 = "02:00:00"
        ElseIf X_Hr = "01" And CInt(X_Min) >= 30 Or X_Hr = "02" And CInt(X_Min) < 30 Then
            X1 = "03:00:00"
        ElseIf X_Hr = "02" And CInt(X_Min) >= 30 Or X_Hr = "03" And CInt(X_Min) < 30 Then
            X1 = "04:00:00"
        ElseIf X_Hr = "03" And CInt(X_Min) >= 30 Or X_Hr = "04" And CInt(X_Min) < 30 Then
            X1 = "05:00:00"
        ElseIf X_Hr = "04" And CInt(X_Min) >= 30 Or X_Hr = "05" And CInt(X_Min) < 30 Then
            X1 = "06:00:00"
        ElseIf X_Hr = "05" And CInt(X_Min) >= 30 Or X_Hr = "06" And CInt(X_Min) < 30 Then
            X1 = "07:00:00"
        ElseIf X_Hr = "06" And CInt(X_Min) >= 30 Or X_Hr = "07" And CInt(X_Min) < 30 Then
            X1 = "08:00:00"
        ElseIf X_Hr = "07" And CInt(X_Min) >= 30 Or X_Hr = "08" And CInt(X_Min) < 30 Then
            X1 = "09:00:00"
        ElseIf X_Hr = "08" And CInt(X_Min) >= 30 Or X_Hr = "09" And CInt(X_Min) < 30 Then
            X1 = "10:00:00"
        ElseIf X_Hr = "09" And CInt(X_Min) >= 30 Or X_Hr = "10" And CInt(X_Min) < 30 Then
            ' 09:30 to 10:29 rounds to 10:00 and moves forward to 11:00:00. An on-the-hour value
            ' passed back in moves forward exactly one hour each call, so 11:00:00 becomes
            ' 12:00:00.
            X1 = "11:00:00"
        ElseIf X_Hr = "10" And CInt(X_Min) >= 30 Or X_Hr = "11" And CInt(X_Min) < 30 Then
            X1 = "12:00:00"
        ElseIf X_Hr = "11" And CInt(X_Min) >= 30 Or X_Hr = "12" And CInt(X_Min) < 30 Then
            X1 = "13:00:00"
        ElseIf X_Hr = "12" And CInt(X_Min) >= 30 Or X_Hr = "13" And CInt(X_Min) < 30 Then
            X1 = "14:00:00"
        ElseIf X_Hr = "13" And CInt(X_Min) >= 30 Or X_Hr = "14" And CInt(X_Min) < 30 Then
            X1 = "15:00:00"
        ElseIf X_Hr = "14" And CInt(X_Min) >= 30 Or X_Hr = "15" And CInt(X_Min) < 30 Then
            X1 = "16:00:00"
        ElseIf X_Hr = "15" And CInt(X_Min) >= 30 Or X_Hr = "16" And CInt(X_Min) < 30 Then
            X1 = "17:00:00"
        ElseIf X_Hr = "16" And CInt(X_Min) >= 30 Or X_Hr = "17" And CInt(X_Min) < 30 Then
            X1 = "18:00:00"
        ElseIf X_Hr = "17" And CInt(X_Min) >= 30 Or X_Hr = "18" And CInt(X_Min) < 30 Then
            X1 = "19:00:00"
        ElseIf X_Hr = "18" And CInt(X_Min) >= 30 Or X_Hr = "19" And CInt(X_Min) < 30 Then
            X1 = "20:00:00"
        ElseIf X_Hr = "19" And CInt(X_Min) >= 30 Or X_Hr = "20" And CInt(X_Min) < 30 Then
            X1 = "21:00:00"
        ElseIf X_Hr = "20" And CInt(X_Min) >= 30 Or X_Hr = "21" And CInt(X_Min) < 30 Then
            X1 = "22:00:00"
        ElseIf X_Hr = "21" And CInt(X_Min) >= 30 Or X_Hr = "22" And CInt(X_Min) < 30 Then
            ' 21:30 to 22:29 rounds to 22:00 and becomes 23:00:00. This is the latest result from
            ' this helper that stays within hours 00–23.
            X1 = "23:00:00"
        ElseIf X_Hr = "22" And CInt(X_Min) >= 30 Or X_Hr = "23" And CInt(X_Min) < 30 Then
            ' This branch writes "24:00:00" rather than "00:00:00", so callers that parse the
            ' result must accept hour 24.
            X1 = "24:00:00"
        End If
        '-------------------------------------------------------------------------------------
    End Sub
End Class
