' Loads attendance rows for the chosen year, month and region into 總清單_dgv, then rewrites each row
' in place. Each row gets a flag column, a weekday label, and display slots 表頭(10)–(15) built from
' up to six raw punch times, with matching hidden copies in 表頭(4)–(9). The punches are packed into
' the shared 時段 array. Gaps measured by 時間比對 (inputs 計算(0)/計算(1), result 間隔1) decide which slot
' each punch fills and which fixed times fill the rest. Each punch passes through Set_時段定點 or a
' variant via the shared X1 field, and filled slot pairs are summed into an hours label in 表頭(16).
Partial Public Class 人員薪資_沖帳
    Inherits Form

    Private Sub Set_總清單()
        Dim ds As DataSet = New DataSet()
        ' Unbinding first lets the grid drop the previous columns and rows before the new table is
        ' bound.
        Me.總清單_dgv.DataSource = Nothing
        ds.Clear()
        Me.總清單_dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.總清單_dgv.ColumnHeadersHeight = 25
        Me.總清單_dgv.AllowUserToAddRows = False
        Me.總清單_dgv.RowTemplate.Height = 25
        ' PA2, PA3 and PA25 are set immediately before SQL_考勤總明細 so that call sees the current
        ' year, month and region index. PA25 is blanked straight after the call, so later code
        ' reading it gets "" rather than the index.
        PA2 = Me.年份2_cb.Text
        PA3 = Me.月份2_cb.Text
        PA25 = Me.地區_cb.SelectedIndex
        SQL_考勤總明細()
        PA25 = ""
        ' da and conn are whatever SQL_考勤總明細 left prepared. Fill must run after that call, and the
        ' connection is closed once the table is loaded.
        da.Fill(ds)
        Me.總清單_dgv.DataSource = ds.Tables(0)
        conn.Close()
        ' 表頭(17) and 表頭(18) are narrowed. The loop below forces both to Boolean values where the
        ' database gave DBNull.
        Me.總清單_dgv.Columns(表頭(17)).FillWeight = 70
        Me.總清單_dgv.Columns(表頭(18)).FillWeight = 70
        ' The six raw punch columns stay in the table because the loop reads them, but they are
        ' hidden from view.
        Me.總清單_dgv.Columns("第一").Visible = False
        Me.總清單_dgv.Columns("第二").Visible = False
        Me.總清單_dgv.Columns("第三").Visible = False
        Me.總清單_dgv.Columns("第四").Visible = False
        Me.總清單_dgv.Columns("第五").Visible = False
        Me.總清單_dgv.Columns("第六").Visible = False
        ' 表頭(4)–(9) receive the unrounded punch times later in the loop. They are kept for
        ' reference and are not shown.
        For j = 4 To 9
            Me.總清單_dgv.Columns(表頭(j)).Visible = False
        Next

        總時 = 0
        For i = 0 To Me.總清單_dgv.Rows.Count - 1

            ' With 工人_ch checked, every row's 表頭(17) is forced to True, overriding the stored
            ' value, which later lifts the 8-hour cap. Unchecked, only DBNull cells become False
            ' and stored values are kept.
            If Me.工人_ch.Checked = True Then
                Me.總清單_dgv.Rows(i).Cells(表頭(17)).Value = True
            Else
                If IsDBNull(Me.總清單_dgv.Rows(i).Cells(表頭(17)).Value) Then
                    Me.總清單_dgv.Rows(i).Cells(表頭(17)).Value = False
                End If
            End If

            If IsDBNull(Me.總清單_dgv.Rows(i).Cells(表頭(18)).Value) Then
                Me.總清單_dgv.Rows(i).Cells(表頭(18)).Value = False
            End If

            ' Maps the weekday text in MGB to 對話框(0)–(6) in order Monday to Sunday. Any other text
            ' leaves 表頭(2) as loaded.
            If Me.總清單_dgv.Rows(i).Cells("MGB").Value.ToString = "星期一" Then
                Me.總清單_dgv.Rows(i).Cells(表頭(2)).Value = 對話框(0)
            ElseIf Me.總清單_dgv.Rows(i).Cells("MGB").Value.ToString = "星期二" Then
                Me.總清單_dgv.Rows(i).Cells(表頭(2)).Value = 對話框(1)
            ElseIf Me.總清單_dgv.Rows(i).Cells("MGB").Value.ToString = "星期三" Then
                Me.總清單_dgv.Rows(i).Cells(表頭(2)).Value = 對話框(2)
            ElseIf Me.總清單_dgv.Rows(i).Cells("MGB").Value.ToString = "星期四" Then
                Me.總清單_dgv.Rows(i).Cells(表頭(2)).Value = 對話框(3)
            ElseIf Me.總清單_dgv.Rows(i).Cells("MGB").Value.ToString = "星期五" Then
                Me.總清單_dgv.Rows(i).Cells(表頭(2)).Value = 對話框(4)
            ElseIf Me.總清單_dgv.Rows(i).Cells("MGB").Value.ToString = "星期六" Then
                Me.總清單_dgv.Rows(i).Cells(表頭(2)).Value = 對話框(5)
            ElseIf Me.總清單_dgv.Rows(i).Cells("MGB").Value.ToString = "星期日" Then
                Me.總清單_dgv.Rows(i).Cells(表頭(2)).Value = 對話框(6)
            End If

            ' 時段T(0) is never used, and slots 1–6 start empty. Each non-empty raw punch is written
            ' at index C, which advances only on a write, so punches are packed to the left.
            ' Example: 第一="07:55", 第二="", 第三="12:01" gives 時段(1)="07:55" and 時段(2)="12:01", so the
            ' branches below only test how many leading slots are filled.
            Dim 時段T(6) As String
            Dim C = 1
            For j = 0 To 6
                時段T(j) = ""
            Next
            If Me.總清單_dgv.Rows(i).Cells("第一").Value.ToString <> "" Then '有內容
                時段T(C) = Me.總清單_dgv.Rows(i).Cells("第一").Value.ToString
                C = C + 1
            End If
            If Me.總清單_dgv.Rows(i).Cells("第二").Value.ToString <> "" Then '有內容
                時段T(C) = Me.總清單_dgv.Rows(i).Cells("第二").Value.ToString
                C = C + 1
            End If
            If Me.總清單_dgv.Rows(i).Cells("第三").Value.ToString <> "" Then '有內容
                時段T(C) = Me.總清單_dgv.Rows(i).Cells("第三").Value.ToString
                C = C + 1
            End If
            If Me.總清單_dgv.Rows(i).Cells("第四").Value.ToString <> "" Then '有內容
                時段T(C) = Me.總清單_dgv.Rows(i).Cells("第四").Value.ToString
                C = C + 1
            End If
            If Me.總清單_dgv.Rows(i).Cells("第五").Value.ToString <> "" Then '有內容
                時段T(C) = Me.總清單_dgv.Rows(i).Cells("第五").Value.ToString
                C = C + 1
            End If
            If Me.總清單_dgv.Rows(i).Cells("第六").Value.ToString <> "" Then '有內容
                時段T(C) = Me.總清單_dgv.Rows(i).Cells("第六").Value.ToString

            End If
            時段(1) = 時段T(1)
            時段(2) = 時段T(2)
            時段(3) = 時段T(3)
            時段(4) = 時段T(4)
            時段(5) = 時段T(5)
            時段(6) = 時段T(6)
            ' Clears the hidden, display and duration columns so that each branch starts from a
            ' blank row. The duration step below relies on "" meaning a slot was not filled.
            For j = 4 To 16
                Me.總清單_dgv.Rows(i).Cells(表頭(j)).Value = ""
            Next
            '下班時間
            If 時段(1) = "" And 時段(2) = "" And 時段(3) = "" And 時段(4) = "" And 時段(5) = "" And 時段(6) = "" Then
                '上下班時間為空
            ElseIf 時段(1) <> "" And 時段(2) = "" And 時段(3) = "" And 時段(4) = "" And 時段(5) = "" And 時段(6) = "" Then
                '06--- 
                X1 = 時段(1)
                ' A single punch only fills the first display slot and its hidden copy. Because
                ' only 表頭(10) is filled, no duration pattern matches, and 表頭(16) stays blank.
                Set_時段定點() '上班時間定點
                Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄
            ElseIf 時段(1) <> "" And 時段(2) <> "" And 時段(3) = "" And 時段(4) = "" And 時段(5) = "" And 時段(6) = "" Then
                '06,12
                計算(0) = 時段(1) '計算時間用05->計算用->計算完->分至定點變數->分至畫面
                計算(1) = 時段(2)
                時間比對()
                ' Two punches. 間隔1 is the gap between 時段(1) and 時段(2), and three ranges decide
                ' where the second punch goes: 665 or more makes it the final slot 表頭(15); 325 to
                ' 664 puts it in 表頭(13); below 325 only 表頭(10)–(11) are filled.
                If 間隔1 >= 665 Then
                    '12>16:30-10 >18:30
                    '下班時間定點  '原本是6-12 轉變為 12>18:30  
                    X1 = 時段(1) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄

                    X1 = 時段(2) '下班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(15)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(9)).Value = 時段(2) '下班時間 隱藏欄


                    ' The slots between the two punches get fixed times, so the duration step sees
                    ' all six display slots filled and sums three pairs.
                    Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = "12:00:00"
                    Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = "12:00:00"

                    Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value = "13:00:00"
                    Me.總清單_dgv.Rows(i).Cells(表頭(6)).Value = "13:00:00"


                    Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value = "17:00:00"
                    Me.總清單_dgv.Rows(i).Cells(表頭(7)).Value = "17:00:00"


                    Me.總清單_dgv.Rows(i).Cells(表頭(14)).Value = "18:00:00"
                    Me.總清單_dgv.Rows(i).Cells(表頭(8)).Value = "18:00:00"

                ElseIf 間隔1 >= 325 And 間隔1 < 665 Then
                    '8-12 >
                    X1 = 時段(1) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄

                    X1 = 時段(2) '下班時間定點
                    Set_時段定點()
                    ' In this range the second punch goes to 表頭(13), and 表頭(11)/(12) get fixed
                    ' times. That makes four filled slots, which matches the two-pair duration
                    ' pattern.
                    Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(7)).Value = 時段(2) '下班時間 隱藏欄

                    Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = "12:00:00"
                    Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = "12:00:00"

                    Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value = "13:00:00"
                    Me.總清單_dgv.Rows(i).Cells(表頭(6)).Value = "13:00:00"

                ElseIf 間隔1 < 325 Then
                    X1 = 時段(1) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄
                    X1 = 時段(1) '上班時間定點
                    ' 表頭(11) comes from 時段(1) run through Set_時段定點_加四小時, not from the second
                    ' punch. The hidden 表頭(5) still holds the raw 時段(2).
                    Set_時段定點_加四小時()
                    Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = 時段(2) '下班時間 隱藏欄

                End If
            ElseIf 時段(1) <> "" And 時段(2) <> "" And 時段(3) <> "" And 時段(4) = "" And 時段(5) = "" And 時段(6) = "" Then
                '可能有 8-12,13-17, 8-12-13 三種不同下班時間
                '06,12,13

                計算(0) = 時段(1) '計算時間用05->計算用->計算完->分至定點變數->分至畫面
                計算(1) = 時段(3)
                時間比對()
                ' Three punches. The outer test uses the span from 時段(1) to 時段(3). Span 665 or
                ' more goes on to test the 時段(1)→時段(2) gap against 325. Span over 325 and under
                ' 625 takes the next branch. Span of exactly 325, or 625–664, lands in the ">=
                ' 325" branch. Anything below 325 falls to Else.
                If 間隔1 >= 665 Then
                    '13 >18:30-11 >19:30
                    計算(0) = 時段(1) '計算時間用05->計算用->計算完->分至定點變數->分至畫面
                    計算(1) = 時段(2)
                    時間比對()
                    ' If the first gap is 325 or less, 時段(2) fills 表頭(11) and 時段(3) becomes the
                    ' final slot 表頭(15). Fixed times fill 表頭(12)–(14).
                    If 間隔1 <= 325 Then
                        X1 = 時段(1) '上班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄

                        X1 = 時段(2) '上班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = 時段(2) '上班時間 隱藏欄

                        X1 = 時段(3) '下班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(15)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(9)).Value = 時段(3) '下班時間 隱藏欄

                        Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value = "13:00:00"
                        Me.總清單_dgv.Rows(i).Cells(表頭(6)).Value = "13:00:00"


                        Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value = "17:00:00"
                        Me.總清單_dgv.Rows(i).Cells(表頭(7)).Value = "17:00:00"


                        Me.總清單_dgv.Rows(i).Cells(表頭(14)).Value = "18:00:00"
                        Me.總清單_dgv.Rows(i).Cells(表頭(8)).Value = "18:00:00"

                    ElseIf 間隔1 > 325 Then
                        '11-> >18:30 
                        X1 = 時段(1) '上班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄

                        X1 = 時段(3) '下班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(15)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(9)).Value = 時段(3) '下班時間 隱藏欄

                        Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = "12:00:00"
                        Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = "12:00:00"

                        Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value = "13:00:00"
                        Me.總清單_dgv.Rows(i).Cells(表頭(6)).Value = "13:00:00"


                        Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value = "17:00:00"
                        Me.總清單_dgv.Rows(i).Cells(表頭(7)).Value = "17:00:00"


                        Me.總清單_dgv.Rows(i).Cells(表頭(14)).Value = "18:00:00"
                        Me.總清單_dgv.Rows(i).Cells(表頭(8)).Value = "18:00:00"
                    End If
                ElseIf 間隔1 > 325 And 間隔1 < 625 Then
                    X1 = 時段(1) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄

                    X1 = 時段(3) '下班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(7)).Value = 時段(3) '下班時間 隱藏欄

                    Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = "12:00:00"
                    Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = "12:00:00"

                    Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value = "13:00:00"
                    Me.總清單_dgv.Rows(i).Cells(表頭(6)).Value = "13:00:00"
                ElseIf 間隔1 >= 325 Then
                    '11,13 >18:30
                    計算(0) = 時段(2) '計算時間用05->計算用->計算完->分至定點變數->分至畫面
                    計算(1) = 時段(3)
                    時間比對()
                    ' If that gap is 90 or more, 時段(3) goes to 表頭(13), and 表頭(12) is derived from
                    ' 時段(2) through Set_時段定點_加一小時. Four slots are then filled.
                    If 間隔1 >= 90 Then
                        X1 = 時段(1) '上班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄

                        X1 = 時段(2) '上班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = 時段(2) '上班時間 隱藏欄

                        X1 = 時段(3) '下班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(7)).Value = 時段(3) '下班時間 隱藏欄

                        X1 = 時段(2) '休息開始 時間定點 
                        Set_時段定點_加一小時()
                        Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(6)).Value = X1
                    Else
                        X1 = 時段(1) '上班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄

                        X1 = 時段(2) '上班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = 時段(2) '上班時間 隱藏欄

                        X1 = 時段(3) '下班時間定點
                        Set_時段定點()

                        ' 時段(3) goes to 表頭(12) with no hidden copy. Filling 10–12 with 13 empty
                        ' matches none of the duration patterns, so 表頭(16) stays blank for this
                        ' row.
                        Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value = X1

                    End If

                Else
                    X1 = 時段(1) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄

                    X1 = 時段(2) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = 時段(2) '上班時間 隱藏欄

                    X1 = 時段(3) '下班時間定點
                    Set_時段定點()

                    ' Same layout as the short-gap case above: three display slots and a blank
                    ' duration.
                    Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value = X1

                End If

            ElseIf 時段(1) <> "" And 時段(2) <> "" And 時段(3) <> "" And 時段(4) <> "" And 時段(5) = "" And 時段(6) = "" Then
                '06,12,13,17
                計算(0) = 時段(1) '計算時間用05->計算用->計算完->分至定點變數->分至畫面
                計算(1) = 時段(4)
                時間比對()
                ' Four punches. If the span from 時段(1) to 時段(4) is 665 or more, 時段(4) becomes the
                ' final slot 表頭(15), and fixed values fill 表頭(13)/(14). Otherwise the punches go
                ' straight into 表頭(10)–(13).
                If 間隔1 >= 665 Then
                    X1 = 時段(1) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄

                    X1 = 時段(2) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = 時段(2) '上班時間 隱藏欄

                    X1 = 時段(3) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(6)).Value = 時段(3) '上班時間 隱藏欄

                    X1 = 時段(4) '下班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(15)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(9)).Value = 時段(4) '下班時間 隱藏欄

                    Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value = "17:00:00"
                    Me.總清單_dgv.Rows(i).Cells(表頭(7)).Value = "17:00:00"


                    Me.總清單_dgv.Rows(i).Cells(表頭(14)).Value = "18:00:00"
                    Me.總清單_dgv.Rows(i).Cells(表頭(8)).Value = "18:00:00"


                Else
                    X1 = 時段(1) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄

                    X1 = 時段(2) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = 時段(2) '上班時間 隱藏欄

                    X1 = 時段(3) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value = X1

                    Me.總清單_dgv.Rows(i).Cells(表頭(6)).Value = 時段(3) '上班時間 隱藏欄

                    X1 = 時段(4) '下班時間定點
                    Set_時段定點()

                    Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(7)).Value = 時段(4) '下班時間 隱藏欄
                End If
            ElseIf 時段(1) <> "" And 時段(2) <> "" And 時段(3) <> "" And 時段(4) <> "" And 時段(5) <> "" And 時段(6) = "" Then

                計算(0) = 時段(1) '計算時間用05->計算用->計算完->分至定點變數->分至畫面
                計算(1) = 時段(5)
                時間比對()
                ' Five punches. A span of 665 or more, together with a 時段(4)→時段(5) gap of 90 or
                ' more, makes 時段(5) the final slot. 表頭(14) is then derived from 時段(5) through
                ' Set_時段定點_減一小時. Every other case puts the fifth punch in 表頭(14) and leaves 表頭(15)
                ' empty.
                If 間隔1 >= 665 Then

                    計算(0) = 時段(4) '計算時間用05->計算用->計算完->分至定點變數->分至畫面
                    計算(1) = 時段(5)
                    時間比對()
                    If 間隔1 >= 90 Then
                        '16:30---原因:同下班時間17:00不足30分鐘 視為同一段
                        X1 = 時段(1) '上班時間定點 8-12
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄

                        X1 = 時段(2) '上班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = 時段(2) '上班時間 隱藏欄

                        X1 = 時段(3) '上班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(6)).Value = 時段(3) '上班時間 隱藏欄

                        X1 = 時段(4) '上班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(7)).Value = 時段(4) '上班時間 隱藏欄

                        X1 = 時段(5) '下班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(15)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(9)).Value = 時段(5) '下班時間 隱藏欄

                        X1 = 時段(5)

                        ' X1 is reloaded with the raw 時段(5) first because the previous Set_時段定點
                        ' call changed it. The same derived value is written to both the display
                        ' cell and the hidden cell.
                        Set_時段定點_減一小時()
                        Me.總清單_dgv.Rows(i).Cells(表頭(14)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(8)).Value = X1

                    Else

                        X1 = 時段(1) '上班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄

                        X1 = 時段(2) '上班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = 時段(2) '上班時間 隱藏欄

                        X1 = 時段(3) '上班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(6)).Value = 時段(3) '上班時間 隱藏欄

                        X1 = 時段(4) '上班時間定點
                        Set_時段定點()
                        Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(7)).Value = 時段(4) '上班時間 隱藏欄

                        X1 = 時段(5) '下班時間定點
                        Set_時段定點()
                        ' With 表頭(10)–(14) filled and 表頭(15) empty, no duration pattern matches,
                        ' and 表頭(16) stays blank.
                        Me.總清單_dgv.Rows(i).Cells(表頭(14)).Value = X1
                        Me.總清單_dgv.Rows(i).Cells(表頭(8)).Value = 時段(5) '上班時間 隱藏欄

                    End If
                Else

                    X1 = 時段(1) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄

                    X1 = 時段(2) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = 時段(2) '上班時間 隱藏欄

                    X1 = 時段(3) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(6)).Value = 時段(3) '上班時間 隱藏欄

                    X1 = 時段(4) '上班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(7)).Value = 時段(4) '上班時間 隱藏欄

                    X1 = 時段(5) '下班時間定點
                    Set_時段定點()
                    Me.總清單_dgv.Rows(i).Cells(表頭(14)).Value = X1
                    Me.總清單_dgv.Rows(i).Cells(表頭(8)).Value = 時段(5) '上班時間 隱藏欄

                End If
            ElseIf 時段(1) <> "" And 時段(2) <> "" And 時段(3) <> "" And 時段(4) <> "" And 時段(5) <> "" And 時段(6) <> "" Then

                ' Six punches map one-to-one onto 表頭(10)–(15) and 表頭(4)–(9), with no gap tests.
                X1 = 時段(1) '上班時間定點
                Set_時段定點()
                Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value = X1
                Me.總清單_dgv.Rows(i).Cells(表頭(4)).Value = 時段(1) '上班時間 隱藏欄

                X1 = 時段(2) '上班時間定點
                Set_時段定點()
                Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value = X1
                Me.總清單_dgv.Rows(i).Cells(表頭(5)).Value = 時段(2) '上班時間 隱藏欄

                X1 = 時段(3) '上班時間定點
                Set_時段定點()
                Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value = X1
                Me.總清單_dgv.Rows(i).Cells(表頭(6)).Value = 時段(3) '上班時間 隱藏欄

                X1 = 時段(4) '上班時間定點
                Set_時段定點()
                Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value = X1
                Me.總清單_dgv.Rows(i).Cells(表頭(7)).Value = 時段(4) '上班時間 隱藏欄

                X1 = 時段(5) '上班時間定點
                Set_時段定點()
                Me.總清單_dgv.Rows(i).Cells(表頭(14)).Value = X1
                Me.總清單_dgv.Rows(i).Cells(表頭(8)).Value = 時段(5) '上班時間 隱藏欄

                X1 = 時段(6) '上班時間定點
                Set_時段定點()
                Me.總清單_dgv.Rows(i).Cells(表頭(15)).Value = X1
                Me.總清單_dgv.Rows(i).Cells(表頭(9)).Value = 時段(6) '上班時間 隱藏欄


            End If
            時長 = 0
            '05->計算用時間

            If Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value.ToString <> "" And Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value.ToString <> "" And Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value.ToString = "" And Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value.ToString = "" And Me.總清單_dgv.Rows(i).Cells(表頭(14)).Value.ToString = "" And Me.總清單_dgv.Rows(i).Cells(表頭(15)).Value.ToString = "" Then
                計算(0) = Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value.ToString '計算時間用05->計算用->計算完->分至定點變數->分至畫面
                計算(1) = Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value.ToString
                時間比對()
                時長 += 間隔1 / 60
                ' Duration uses the display slots as consecutive pairs (10–11, 12–13, 14–15). Each
                ' pair's 間隔1 is divided by 60 and added into 時長. Example: 間隔1 = 240 gives 4 and
                ' the label "04 H 00 M". In this one-pair pattern, a total over 8 leaves 表頭(16)
                ' blank.
                If 時長 <= 8 Then
                    Me.總清單_dgv.Rows(i).Cells(表頭(16)).Value = ("0" & 時長 & " H" & " " & "00" & " M")
                End If
            ElseIf Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value.ToString <> "" And Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value.ToString <> "" And Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value.ToString <> "" And Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value.ToString <> "" And Me.總清單_dgv.Rows(i).Cells(表頭(14)).Value.ToString = "" And Me.總清單_dgv.Rows(i).Cells(表頭(15)).Value.ToString = "" Then

                計算(0) = Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value.ToString '計算時間用05->計算用->計算完->分至定點變數->分至畫面
                計算(1) = Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value.ToString
                時間比對()
                時長 += 間隔1 / 60
                '------------
                計算(0) = Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value.ToString '計算時間用05->計算用->計算完->分至定點變數->分至畫面
                計算(1) = Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value.ToString
                時間比對()

                時長 += 間隔1 / 60
                ' With two pairs, a total over 8 is capped to "08 H 00 M" when the row's 表頭(17) is
                ' False. Otherwise the real total is shown, with a leading "0" only when it is
                ' below 10.
                If 時長 <= 8 Then
                    Me.總清單_dgv.Rows(i).Cells(表頭(16)).Value = ("0" & 時長 & " H" & " " & "00" & " M")
                Else
                    ' 表頭(17) is always a Boolean by this point, because the start of the loop
                    ' replaced DBNull with False or forced it to True.
                    If Me.總清單_dgv.Rows(i).Cells(表頭(17)).Value = False Then

                        Me.總清單_dgv.Rows(i).Cells(表頭(16)).Value = "08 H 00 M"
                    Else
                        If 時長 < 10 Then
                            Me.總清單_dgv.Rows(i).Cells(表頭(16)).Value = "0" & 時長 & " H" & " " & "00" & " M"
                        Else
                            Me.總清單_dgv.Rows(i).Cells(表頭(16)).Value = 時長 & " H" & " " & "00" & " M"
                        End If
                    End If
                End If
            ElseIf Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value.ToString <> "" And Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value.ToString <> "" And Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value.ToString <> "" And Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value.ToString <> "" And Me.總清單_dgv.Rows(i).Cells(表頭(14)).Value.ToString <> "" And Me.總清單_dgv.Rows(i).Cells(表頭(15)).Value.ToString <> "" Then

                計算(0) = Me.總清單_dgv.Rows(i).Cells(表頭(10)).Value.ToString '計算時間用05->計算用->計算完->分至定點變數->分至畫面
                計算(1) = Me.總清單_dgv.Rows(i).Cells(表頭(11)).Value.ToString
                時間比對()
                時長 += 間隔1 / 60
                '------------
                計算(0) = Me.總清單_dgv.Rows(i).Cells(表頭(12)).Value.ToString '計算時間用05->計算用->計算完->分至定點變數->分至畫面
                計算(1) = Me.總清單_dgv.Rows(i).Cells(表頭(13)).Value.ToString
                時間比對()
                時長 += 間隔1 / 60
                '------------
                計算(0) = Me.總清單_dgv.Rows(i).Cells(表頭(14)).Value.ToString '計算時間用05->計算用->計算完->分至定點變數->分至畫面
                計算(1) = Me.總清單_dgv.Rows(i).Cells(表頭(15)).Value.ToString
                時間比對()
                時長 += 間隔1 / 60
                ' Same rule for three pairs. Example: pairs of 4, 4 and 1 give 9, shown as "08 H
                ' 00 M" when 表頭(17) is False and "09 H 00 M" when it is True. The minutes part is
                ' always the literal "00".
                If 時長 <= 8 Then
                    Me.總清單_dgv.Rows(i).Cells(表頭(16)).Value = ("0" & 時長 & " H" & " " & "00" & " M")
                Else
                    If Me.總清單_dgv.Rows(i).Cells(表頭(17)).Value = False Then  ' 工人
                        Me.總清單_dgv.Rows(i).Cells(表頭(16)).Value = "08 H 00 M"
                    Else
                        If 時長 < 10 Then
                            Me.總清單_dgv.Rows(i).Cells(表頭(16)).Value = "0" & 時長 & " H" & " " & "00" & " M"
                        Else
                            Me.總清單_dgv.Rows(i).Cells(表頭(16)).Value = 時長 & " H" & " " & "00" & " M"
                        End If
                    End If
                End If
            End If
        Next

        ' Columns are addressed here by position 10–15, not through 表頭, so the result depends on
        ' the column order of the bound table.
        For k = 10 To 15
            Me.總清單_dgv.Columns(k).Visible = True
        Next

    End Sub


End Class
