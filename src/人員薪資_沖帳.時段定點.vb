Partial Public Class 人員薪資_沖帳
    Inherits Form

#Region "通用函數"

    ''' <summary>
    ''' Rounds to the nearest whole hour, with half past rounding up: 08:29 gives 08:00 and 08:30
    ''' gives 09:00. Seconds are ignored. X1 stays unchanged when no branch matches.
    ''' </summary>
    Private Sub Set_時段定點()
        ' The hour is compared as text, so it must be two zero-padded digits. With "7:45", no
        ' branch matches and X1 is left as it is.
        Dim X_Hr = Strings.Left(X1, 2)
        ' The minutes must sit at characters 4-5, as in "HH:mm" or "HH:mm:ss". CInt throws if this
        ' part is empty or not numeric.
        Dim X_Min = Mid(X1, 4, 2)
        ' And and Or in VB do not short-circuit, so every CInt(X_Min) in a condition runs even
        ' when X_Hr does not match. A non-numeric minute part therefore throws at this first test,
        ' before any hour is checked. Each branch pairs the second half of one hour with the first
        ' half of the next, so for a two-digit hour from 00 to 23 exactly one branch matches, and
        ' the order of the branches does not matter.
        If (X_Hr = "23" And CInt(X_Min) >= 30) Or (X_Hr = "00" And CInt(X_Min) < 30) Then
            ' The half hour on either side of midnight gives 23:59:59, not 00:00:00. Both 23:40
            ' and 00:15 land here, so this method never returns 00:00:00.
            X1 = "23:59:59"
        ElseIf (X_Hr = "00" And CInt(X_Min) >= 30) Or (X_Hr = "01" And CInt(X_Min) < 30) Then
            ' Example: 00:30 through 01:29 give 01:00:00. Seconds in X1 are ignored, but the
            ' result always carries :00 seconds, so 00:45:59 becomes 01:00:00.
            X1 = "01:00:00"
        ElseIf (X_Hr = "01" And CInt(X_Min) >= 30) Or (X_Hr = "02" And CInt(X_Min) < 30) Then
            X1 = "02:00:00"
        ElseIf (X_Hr = "02" And CInt(X_Min) >= 30) Or (X_Hr = "03" And CInt(X_Min) < 30) Then
            X1 = "03:00:00"
        ElseIf (X_Hr = "03" And CInt(X_Min) >= 30) Or (X_Hr = "04" And CInt(X_Min) < 30) Then
            X1 = "04:00:00"
        ElseIf (X_Hr = "04" And CInt(X_Min) >= 30) Or (X_Hr = "05" And CInt(X_Min) < 30) Then
            X1 = "05:00:00"
        ElseIf (X_Hr = "05" And CInt(X_Min) >= 30) Or (X_Hr = "06" And CInt(X_Min) < 30) Then
            X1 = "06:00:00"
        ElseIf (X_Hr = "06" And CInt(X_Min) >= 30) Or (X_Hr = "07" And CInt(X_Min) < 30) Then
            X1 = "07:00:00"
        ElseIf (X_Hr = "07" And CInt(X_Min) >= 30) Or (X_Hr = "08" And CInt(X_Min) < 30) Then
            ' A morning punch such as 07:52 lands here and becomes 08:00:00, and 08:05 lands here
            ' too.
            X1 = "08:00:00"
        ElseIf (X_Hr = "08" And CInt(X_Min) >= 30) Or (X_Hr = "09" And CInt(X_Min) < 30) Then
            X1 = "09:00:00"
        ElseIf (X_Hr = "09" And CInt(X_Min) >= 30) Or (X_Hr = "10" And CInt(X_Min) < 30) Then
            X1 = "10:00:00"
        ElseIf (X_Hr = "10" And CInt(X_Min) >= 30) Or (X_Hr = "11" And CInt(X_Min) < 30) Then
            X1 = "11:00:00"
        ElseIf (X_Hr = "11" And CInt(X_Min) >= 30) Or (X_Hr = "12" And CInt(X_Min) < 30) Then
            ' Example: 11:30 and 12:29 both become 12:00:00, the same text the grid code writes as
            ' a fixed 12:00:00 slot.
            X1 = "12:00:00"
        ElseIf (X_Hr = "12" And CInt(X_Min) >= 30) Or (X_Hr = "13" And CInt(X_Min) < 30) Then
            X1 = "13:00:00"
        ElseIf (X_Hr = "13" And CInt(X_Min) >= 30) Or (X_Hr = "14" And CInt(X_Min) < 30) Then
            X1 = "14:00:00"
        ElseIf (X_Hr = "14" And CInt(X_Min) >= 30) Or (X_Hr = "15" And CInt(X_Min) < 30) Then
            X1 = "15:00:00"
        ElseIf (X_Hr = "15" And CInt(X_Min) >= 30) Or (X_Hr = "16" And CInt(X_Min) < 30) Then
            X1 = "16:00:00"
        ElseIf (X_Hr = "16" And CInt(X_Min) >= 30) Or (X_Hr = "17" And CInt(X_Min) < 30) Then
            X1 = "17:00:00"
        ElseIf (X_Hr = "17" And CInt(X_Min) >= 30) Or (X_Hr = "18" And CInt(X_Min) < 30) Then
            ' Example: an evening punch at 17:35 gives 18:00:00, while 17:29 matches the branch
            ' above and gives 17:00:00.
            X1 = "18:00:00"
        ElseIf (X_Hr = "18" And CInt(X_Min) >= 30) Or (X_Hr = "19" And CInt(X_Min) < 30) Then
            X1 = "19:00:00"
        ElseIf (X_Hr = "19" And CInt(X_Min) >= 30) Or (X_Hr = "20" And CInt(X_Min) < 30) Then
            X1 = "20:00:00"
        ElseIf (X_Hr = "20" And CInt(X_Min) >= 30) Or (X_Hr = "21" And CInt(X_Min) < 30) Then
            X1 = "21:00:00"
        ElseIf (X_Hr = "21" And CInt(X_Min) >= 30) Or (X_Hr = "22" And CInt(X_Min) < 30) Then
            X1 = "22:00:00"
        ElseIf (X_Hr = "22" And CInt(X_Min) >= 30) Or (X_Hr = "23" And CInt(X_Min) < 30) Then
            ' Hours above 23 match no branch. The "24:00:00" that Set_時段定點_加一小時 can return has
            ' X_Hr "24" and minutes "00", so every test fails and X1 keeps "24:00:00".
            X1 = "23:00:00"
        End If
    End Sub

    ''' <summary>
    ''' Same rounding as Set_時段定點, then one hour earlier. For example, 08:40 rounds to 09:00, which
    ''' gives 08:00.
    ''' </summary>
    Private Sub Set_時段定點_減一小時()
        ' Parsing is the same as in Set_時段定點, so the same rules on the two-digit hour and the
        ' minutes at position 4 apply. The And and Or tests below also run CInt on every branch
        ' test.
        Dim X_Hr = Strings.Left(X1, 2)
        Dim X_Min = Mid(X1, 4, 2)
        ' Wraps backwards across midnight: anything from 23:30 through 00:29 rounds to 00:00 and
        ' becomes 23:00 of the previous hour.
        If (X_Hr = "23" And CInt(X_Min) >= 30) Or (X_Hr = "00" And CInt(X_Min) < 30) Then
            ' For this range Set_時段定點 gives 23:59:59, yet this branch returns 23:00:00 rather than
            ' 22:59:59, because it counts back from a rounded 00:00.
            X1 = "23:00:00"
        ElseIf (X_Hr = "00" And CInt(X_Min) >= 30) Or (X_Hr = "01" And CInt(X_Min) < 30) Then
            ' This method returns "00:00:00" for 00:30 through 01:29, a value Set_時段定點 never
            ' produces, so results here run from 00:00:00 to 23:00:00.
            X1 = "00:00:00"
        ElseIf (X_Hr = "01" And CInt(X_Min) >= 30) Or (X_Hr = "02" And CInt(X_Min) < 30) Then
            X1 = "01:00:00"
        ElseIf (X_Hr = "02" And CInt(X_Min) >= 30) Or (X_Hr = "03" And CInt(X_Min) < 30) Then
            X1 = "02:00:00"
        ElseIf (X_Hr = "03" And CInt(X_Min) >= 30) Or (X_Hr = "04" And CInt(X_Min) < 30) Then
            X1 = "03:00:00"
        ElseIf (X_Hr = "04" And CInt(X_Min) >= 30) Or (X_Hr = "05" And CInt(X_Min) < 30) Then
            X1 = "04:00:00"
        ElseIf (X_Hr = "05" And CInt(X_Min) >= 30) Or (X_Hr = "06" And CInt(X_Min) < 30) Then
            X1 = "05:00:00"
        ElseIf (X_Hr = "06" And CInt(X_Min) >= 30) Or (X_Hr = "07" And CInt(X_Min) < 30) Then
            X1 = "06:00:00"
        ElseIf (X_Hr = "07" And CInt(X_Min) >= 30) Or (X_Hr = "08" And CInt(X_Min) < 30) Then
            X1 = "07:00:00"
        ElseIf (X_Hr = "08" And CInt(X_Min) >= 30) Or (X_Hr = "09" And CInt(X_Min) < 30) Then
            ' Example: 08:30 and 09:29 both round to 09:00 and give 08:00:00. 09:30 falls to the
            ' next branch and gives 09:00:00.
            X1 = "08:00:00"
        ElseIf (X_Hr = "09" And CInt(X_Min) >= 30) Or (X_Hr = "10" And CInt(X_Min) < 30) Then
            X1 = "09:00:00"
        ElseIf (X_Hr = "10" And CInt(X_Min) >= 30) Or (X_Hr = "11" And CInt(X_Min) < 30) Then
            X1 = "10:00:00"
        ElseIf (X_Hr = "11" And CInt(X_Min) >= 30) Or (X_Hr = "12" And CInt(X_Min) < 30) Then
            X1 = "11:00:00"
        ElseIf (X_Hr = "12" And CInt(X_Min) >= 30) Or (X_Hr = "13" And CInt(X_Min) < 30) Then
            X1 = "12:00:00"
        ElseIf (X_Hr = "13" And CInt(X_Min) >= 30) Or (X_Hr = "14" And CInt(X_Min) < 30) Then
            X1 = "13:00:00"
        ElseIf (X_Hr = "14" And CInt(X_Min) >= 30) Or (X_Hr = "15" And CInt(X_Min) < 30) Then
            X1 = "14:00:00"
        ElseIf (X_Hr = "15" And CInt(X_Min) >= 30) Or (X_Hr = "16" And CInt(X_Min) < 30) Then
            X1 = "15:00:00"
        ElseIf (X_Hr = "16" And CInt(X_Min) >= 30) Or (X_Hr = "17" And CInt(X_Min) < 30) Then
            X1 = "16:00:00"
        ElseIf (X_Hr = "17" And CInt(X_Min) >= 30) Or (X_Hr = "18" And CInt(X_Min) < 30) Then
            ' Example: 17:40 rounds to 18:00 and gives 17:00:00.
            X1 = "17:00:00"
        ElseIf (X_Hr = "18" And CInt(X_Min) >= 30) Or (X_Hr = "19" And CInt(X_Min) < 30) Then
            X1 = "18:00:00"
        ElseIf (X_Hr = "19" And CInt(X_Min) >= 30) Or (X_Hr = "20" And CInt(X_Min) < 30) Then
            X1 = "19:00:00"
        ElseIf (X_Hr = "20" And CInt(X_Min) >= 30) Or (X_Hr = "21" And CInt(X_Min) < 30) Then
            X1 = "20:00:00"
        ElseIf (X_Hr = "21" And CInt(X_Min) >= 30) Or (X_Hr = "22" And CInt(X_Min) < 30) Then
            X1 = "21:00:00"
        ElseIf (X_Hr = "22" And CInt(X_Min) >= 30) Or (X_Hr = "23" And CInt(X_Min) < 30) Then
            ' 22:30 through 23:29 round to 23:00 and give 22:00:00. A two-digit hour outside 00 to
            ' 23 matches none of the branches, and X1 is returned unchanged.
            X1 = "22:00:00"
        End If
    End Sub

    ''' <summary>
    ''' Same rounding as Set_時段定點, then one hour later. For example, 08:40 rounds to 09:00, which
    ''' gives 10:00.
    ''' </summary>
    Private Sub Set_時段定點_加一小時()
        ' Parsing matches the other two methods. Results run from 01:00:00 to 24:00:00, so this
        ' method never returns 00:00:00.
        Dim X_Hr = Strings.Left(X1, 2)
        Dim X_Min = Mid(X1, 4, 2)
        ' Covers both sides of midnight: 23:30 through 00:29 rounds to 00:00 and becomes 01:00.
        If (X_Hr = "23" And CInt(X_Min) >= 30) Or (X_Hr = "00" And CInt(X_Min) < 30) Then
            ' Example: 23:45 and 00:20 both give 01:00:00, while 00:30 falls to the next branch
            ' and gives 02:00:00.
            X1 = "01:00:00"
        ElseIf (X_Hr = "00" And CInt(X_Min) >= 30) Or (X_Hr = "01" And CInt(X_Min) < 30) Then
            X1 = "02:00:00"
        ElseIf (X_Hr = "01" And CInt(X_Min) >= 30) Or (X_Hr = "02" And CInt(X_Min) < 30) Then
            X1 = "03:00:00"
        ElseIf (X_Hr = "02" And CInt(X_Min) >= 30) Or (X_Hr = "03" And CInt(X_Min) < 30) Then
            X1 = "04:00:00"
        ElseIf (X_Hr = "03" And CInt(X_Min) >= 30) Or (X_Hr = "04" And CInt(X_Min) < 30) Then
            X1 = "05:00:00"
        ElseIf (X_Hr = "04" And CInt(X_Min) >= 30) Or (X_Hr = "05" And CInt(X_Min) < 30) Then
            X1 = "06:00:00"
        ElseIf (X_Hr = "05" And CInt(X_Min) >= 30) Or (X_Hr = "06" And CInt(X_Min) < 30) Then
            ' Example: 05:40 rounds to 06:00 and gives 07:00:00.
            X1 = "07:00:00"
        ElseIf (X_Hr = "06" And CInt(X_Min) >= 30) Or (X_Hr = "07" And CInt(X_Min) < 30) Then
            X1 = "08:00:00"
        ElseIf (X_Hr = "07" And CInt(X_Min) >= 30) Or (X_Hr = "08" And CInt(X_Min) < 30) Then
            X1 = "09:00:00"
        ElseIf (X_Hr = "08" And CInt(X_Min) >= 30) Or (X_Hr = "09" And CInt(X_Min) < 30) Then
            X1 = "10:00:00"
        ElseIf (X_Hr = "09" And CInt(X_Min) >= 30) Or (X_Hr = "10" And CInt(X_Min) < 30) Then
            X1 = "11:00:00"
        ElseIf (X_Hr = "10" And CInt(X_Min) >= 30) Or (X_Hr = "11" And CInt(X_Min) < 30) Then
            X1 = "12:00:00"
        ElseIf (X_Hr = "11" And CInt(X_Min) >= 30) Or (X_Hr = "12" And CInt(X_Min) < 30) Then
            ' Example: 11:30 through 12:29 give 13:00:00, which is also the fixed 13:00:00 slot
            ' value the grid code writes.
            X1 = "13:00:00"
        ElseIf (X_Hr = "12" And CInt(X_Min) >= 30) Or (X_Hr = "13" And CInt(X_Min) < 30) Then
            X1 = "14:00:00"
        ElseIf (X_Hr = "13" And CInt(X_Min) >= 30) Or (X_Hr = "14" And CInt(X_Min) < 30) Then
            X1 = "15:00:00"
        ElseIf (X_Hr = "14" And CInt(X_Min) >= 30) Or (X_Hr = "15" And CInt(X_Min) < 30) Then
            X1 = "16:00:00"
        ElseIf (X_Hr = "15" And CInt(X_Min) >= 30) Or (X_Hr = "16" And CInt(X_Min) < 30) Then
            X1 = "17:00:00"
        ElseIf (X_Hr = "16" And CInt(X_Min) >= 30) Or (X_Hr = "17" And CInt(X_Min) < 30) Then
            X1 = "18:00:00"
        ElseIf (X_Hr = "17" And CInt(X_Min) >= 30) Or (X_Hr = "18" And CInt(X_Min) < 30) Then
            X1 = "19:00:00"
        ElseIf (X_Hr = "18" And CInt(X_Min) >= 30) Or (X_Hr = "19" And CInt(X_Min) < 30) Then
            X1 = "20:00:00"
        ElseIf (X_Hr = "19" And CInt(X_Min) >= 30) Or (X_Hr = "20" And CInt(X_Min) < 30) Then
            X1 = "21:00:00"
        ElseIf (X_Hr = "20" And CInt(X_Min) >= 30) Or (X_Hr = "21" And CInt(X_Min) < 30) Then
            X1 = "22:00:00"
        ElseIf (X_Hr = "21" And CInt(X_Min) >= 30) Or (X_Hr = "22" And CInt(X_Min) < 30) Then
            ' 21:30 through 22:29 give 23:00:00, the last result below the hour 24 that the next
            ' branch produces.
            X1 = "23:00:00"
        ElseIf (X_Hr = "22" And CInt(X_Min) >= 30) Or (X_Hr = "23" And CInt(X_Min) < 30) Then
            ' The 22:30 to 23:29 range gives "24:00:00", not "00:00:00". Code that reads X1 back
            ' as a time of day has to accept the hour 24.
            X1 = "24:00:00"
        End If
    End Sub

#End Region

End Class
