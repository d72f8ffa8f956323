Imports System.Data.SqlClient


Partial Public Class 人員薪資_實際
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Places the seven buttons 星1_bt to 星7_bt over column pairs 15/16 to 27/28 of 清單1_dgv. It
    ''' reads the current widths on each call, so it has to run again after column widths change.
    ''' Every box keeps 星1_bt's Y position and height.
    ''' </summary>
    Private Sub 表頭變形1()
        Dim i As Integer
        ' Holds widths for at most 51 columns; a 52nd column throws here.
        Dim b(50) As Integer
        i = 0
        ' i follows column order, so b(i) is the width of column i.
        For Each dgvc As DataGridViewColumn In 清單1_dgv.Columns
            If dgvc.Index >= 0 Then
                b(i) = dgvc.Width
            End If
            ' Columns 15 to 28 and 35 to 48 sit under the header boxes.
            If i = 15 Or i = 16 Or i = 17 Or i = 18 Or i = 19 Or i = 20 Or i = 21 Or i = 22 Or i = 23 Or i = 24 Or i = 25 Or i = 26 Or i = 27 Or i = 28 Or
            i = 35 Or i = 36 Or i = 37 Or i = 38 Or i = 39 Or i = 40 Or i = 41 Or i = 42 Or i = 43 Or i = 44 Or i = 45 Or i = 46 Or i = 47 Or i = 48 Then
                ' Only the header text of these columns is bottom-centred. Both layout methods
                ' realign both ranges, so switching layouts leaves the same alignment.
                dgvc.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
            End If
            i = i + 1
        Next
        ' w is the running left edge: each box starts where the previous pair of columns ends and
        ' is 2 pixels narrower than the pair, leaving a gap. With box 1 at 277 and b(15) = b(16) =
        ' 40, box 1 is 78 wide and box 2 starts at 357.
        Dim w As Integer
        ' Box 1's left edge counts only columns 0, 1, 4 and 12, plus 7 pixels. For example, grid X
        ' 10 with widths 80, 60, 50, 70 gives 10+80+60+50+70+7 = 277. Changing which columns show
        ' before column 15 shifts every box.
        w = 清單1_dgv.Location.X + b(0) + b(1) + b(4) + b(12) + 7
        星1_bt.Location = New Point(w, 星1_bt.Location.Y)
        星1_bt.Size = New Size(b(15) + b(16) - 2, 星1_bt.Size.Height)
        '-----------------------------------------------------------
        w = w + b(15) + b(16)
        星2_bt.Location = New Point(w, 星1_bt.Location.Y)
        星2_bt.Size = New Size(b(17) + b(18) - 2, 星1_bt.Size.Height)
        '-----------------------------------------------------------
        w = w + b(17) + b(18)
        星3_bt.Location = New Point(w, 星1_bt.Location.Y)
        星3_bt.Size = New Size(b(19) + b(20) - 2, 星1_bt.Size.Height)
        '-----------------------------------------------------------
        w = w + b(19) + b(20)
        星4_bt.Location = New Point(w, 星1_bt.Location.Y)
        星4_bt.Size = New Size(b(21) + b(22) - 2, 星1_bt.Size.Height)
        '-----------------------------------------------------------
        w = w + b(21) + b(22)
        星5_bt.Location = New Point(w, 星1_bt.Location.Y)
        星5_bt.Size = New Size(b(23) + b(24) - 2, 星1_bt.Size.Height)
        '-----------------------------------------------------------
        w = w + b(23) + b(24)
        星6_bt.Location = New Point(w, 星1_bt.Location.Y)
        星6_bt.Size = New Size(b(25) + b(26) - 2, 星1_bt.Size.Height)
        '-----------------------------------------------------------
        w = w + b(25) + b(26)
        星7_bt.Location = New Point(w, 星1_bt.Location.Y)
        星7_bt.Size = New Size(b(27) + b(28) - 2, 星1_bt.Size.Height)
    End Sub
    ''' <summary>
    ''' Places the same seven boxes over column pairs 35/36 to 47/48 instead, using the same width
    ''' array and the same 51-column limit as 表頭變形1.
    ''' </summary>
    Private Sub 表頭變形2()
        Dim i As Integer
        Dim b(50) As Integer
        i = 0
        ' This loop is the same as in 表頭變形1, so columns 15 to 28 are bottom-centred here too, even
        ' though no box sits over them in this layout.
        For Each dgvc As DataGridViewColumn In 清單1_dgv.Columns
            If dgvc.Index >= 0 Then
                b(i) = dgvc.Width
            End If
            If i = 15 Or i = 16 Or i = 17 Or i = 18 Or i = 19 Or i = 20 Or i = 21 Or i = 22 Or i = 23 Or i = 24 Or i = 25 Or i = 26 Or i = 27 Or i = 28 Or
            i = 35 Or i = 36 Or i = 37 Or i = 38 Or i = 39 Or i = 40 Or i = 41 Or i = 42 Or i = 43 Or i = 44 Or i = 45 Or i = 46 Or i = 47 Or i = 48 Then
                dgvc.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
            End If
            i = i + 1
        Next
        ' For example, grid X 10, widths 80, 60, 50 and 70 for columns 0, 1, 4 and 13, and 40 for
        ' each of columns 29 to 34, put box 1 at 10+260+240+7 = 517.
        Dim w As Integer
        ' This layout starts after columns 0, 1, 4, 13 and 29 to 34, and aligns the boxes over
        ' columns 35 to 48.
        w = 清單1_dgv.Location.X + b(0) + b(1) + b(4) + b(13) + b(29) + b(30) + b(31) + b(32) + b(33) + b(34) + 7
        星1_bt.Location = New Point(w, 星1_bt.Location.Y)
        星1_bt.Size = New Size(b(35) + b(36) - 2, 星1_bt.Size.Height)
        '-----------------------------------------------------------
        w = w + b(35) + b(36)
        星2_bt.Location = New Point(w, 星1_bt.Location.Y)
        星2_bt.Size = New Size(b(37) + b(38) - 2, 星1_bt.Size.Height)
        '-----------------------------------------------------------
        w = w + b(37) + b(38)
        星3_bt.Location = New Point(w, 星1_bt.Location.Y)
        星3_bt.Size = New Size(b(39) + b(40) - 2, 星1_bt.Size.Height)
        '-----------------------------------------------------------
        w = w + b(39) + b(40)
        星4_bt.Location = New Point(w, 星1_bt.Location.Y)
        星4_bt.Size = New Size(b(41) + b(42) - 2, 星1_bt.Size.Height)
        '-----------------------------------------------------------
        w = w + b(41) + b(42)
        星5_bt.Location = New Point(w, 星1_bt.Location.Y)
        星5_bt.Size = New Size(b(43) + b(44) - 2, 星1_bt.Size.Height)
        '-----------------------------------------------------------
        w = w + b(43) + b(44)
        星6_bt.Location = New Point(w, 星1_bt.Location.Y)
        星6_bt.Size = New Size(b(45) + b(46) - 2, 星1_bt.Size.Height)
        '-----------------------------------------------------------
        w = w + b(45) + b(46)
        星7_bt.Location = New Point(w, 星1_bt.Location.Y)
        星7_bt.Size = New Size(b(47) + b(48) - 2, 星1_bt.Size.Height)
    End Sub
    ''' <summary>
    ''' Rebinds 虛擬表_dgv to the result of the query that SQL_語法_1.SQL_考勤虛擬表 builds from the text of
    ''' 星1_bt. Headers and rows are 25 pixels high, and the grid shows no blank new-row line.
    ''' </summary>
    Private Sub Set_虛擬表()
        ' A new DataSet on each call holds only this query's result. Fill puts it in table 0,
        ' which the grid shows even when it has no rows.
        Dim ds As New DataSet
        虛擬表_dgv.DataSource = Nothing
        ds.Clear()
        虛擬表_dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        虛擬表_dgv.ColumnHeadersHeight = 25
        虛擬表_dgv.AllowUserToAddRows = False
        虛擬表_dgv.RowTemplate.Height = 25
        '-----------------抓虛擬測試資料-----------------------
        全域變數.PA25 = 星1_bt.Text
        ' The query reads PA25, so the text of box 1 must be set first.
        SQL_語法_1.SQL_考勤虛擬表()
        全域變數.PA25 = ""
        ' Clearing PA25 keeps later queries from reusing this text.
        SQL_連線字串.da.Fill(ds)
        虛擬表_dgv.DataSource = ds.Tables(0)
        ' The connection is closed only after the fill has run.
        SQL_連線字串.conn.Close()
    End Sub


End Class
