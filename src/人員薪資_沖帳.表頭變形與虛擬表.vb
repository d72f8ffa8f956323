' Lays the seven header buttons 星1_bt to 星7_bt over pairs of columns in 清單1_dgv, and fills 虛擬表_dgv
' from a query. 表頭變形1 places the buttons over columns 15 to 28, and 表頭變形2 places them over columns
' 35 to 48. Both read the current column widths first, so they must run after the grid's columns
' exist and have their widths. Set_虛擬表 passes 星1_bt's text to SQL_考勤虛擬表 through PA25, then fills
' from da and closes conn.
Imports System.Data.SqlClient 'SQL專屬(最上層)

Partial Public Class 人員薪資_沖帳
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the columns in order, recording each width in b by position, then places the buttons
    ''' left to right.
    ''' </summary>
    Private Sub 表頭變形1()
        Dim a As Integer
        ' Holds widths for column positions 0 to 50. A column's position in the loop is counted by
        ' a, not read from its Index.
        Dim b(50) As Integer
        For Each x As DataGridViewColumn In Me.清單1_dgv.Columns
            If x.Index >= 0 Then
                b(a) = x.Width
            End If
            ' Both column ranges get bottom-centred header text in either layout, so switching
            ' layouts leaves the alignment unchanged.
            If a = 15 Or a = 16 Or a = 17 Or a = 18 Or a = 19 Or a = 20 Or a = 21 Or a = 22 Or a = 23 Or a = 24 Or a = 25 Or a = 26 Or a = 27 Or a = 28 Or
                a = 35 Or a = 36 Or a = 37 Or a = 38 Or a = 39 Or a = 40 Or a = 41 Or a = 42 Or a = 43 Or a = 44 Or a = 45 Or a = 46 Or a = 47 Or a = 48 Then
                x.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
            End If
            a = a + 1
        Next

        Dim c As Integer
        ' The first button starts past columns 0, 1, 4 and 12, plus 7 pixels. For example, with X
        ' = 10 and widths 50, 80, 60 and 70, c = 277.
        c = 清單1_dgv.Location.X + b(0) + b(1) + b(4) + b(12) + 7
        星1_bt.Location = New System.Drawing.Point(c, 星1_bt.Location.Y)
        星1_bt.Size = New System.Drawing.Size(b(15) + b(16) - 2, 星1_bt.Size.Height)
        c = c + b(15) + b(16)
        星2_bt.Location = New System.Drawing.Point(c, 星1_bt.Location.Y)
        星2_bt.Size = New System.Drawing.Size(b(17) + b(18) - 2, 星1_bt.Size.Height)
        c = c + b(17) + b(18)
        星3_bt.Location = New System.Drawing.Point(c, 星1_bt.Location.Y)
        星3_bt.Size = New System.Drawing.Size(b(19) + b(20) - 2, 星1_bt.Size.Height)
        c = c + b(19) + b(20)
        星4_bt.Location = New System.Drawing.Point(c, 星1_bt.Location.Y)
        星4_bt.Size = New System.Drawing.Size(b(21) + b(22) - 2, 星1_bt.Size.Height)
        c = c + b(21) + b(22)
        星5_bt.Location = New System.Drawing.Point(c, 星1_bt.Location.Y)
        星5_bt.Size = New System.Drawing.Size(b(23) + b(24) - 2, 星1_bt.Size.Height)
        c = c + b(23) + b(24)
        星6_bt.Location = New System.Drawing.Point(c, 星1_bt.Location.Y)
        星6_bt.Size = New System.Drawing.Size(b(25) + b(26) - 2, 星1_bt.Size.Height)
        c = c + b(25) + b(26)
        星7_bt.Location = New System.Drawing.Point(c, 星1_bt.Location.Y)
        星7_bt.Size = New System.Drawing.Size(b(27) + b(28) - 2, 星1_bt.Size.Height)
    End Sub

    ''' <summary>
    ''' Uses the same stepping as 表頭變形1, but over columns 35 to 48 with a wider starting offset.
    ''' </summary>
    Private Sub 表頭變形2()
        Dim a As Integer
        Dim b(50) As Integer
        For Each x As DataGridViewColumn In Me.清單1_dgv.Columns
            If x.Index >= 0 Then
                b(a) = x.Width
            End If
            If a = 15 Or a = 16 Or a = 17 Or a = 18 Or a = 19 Or a = 20 Or a = 21 Or a = 22 Or a = 23 Or a = 24 Or a = 25 Or a = 26 Or a = 27 Or a = 28 Or
                a = 35 Or a = 36 Or a = 37 Or a = 38 Or a = 39 Or a = 40 Or a = 41 Or a = 42 Or a = 43 Or a = 44 Or a = 45 Or a = 46 Or a = 47 Or a = 48 Then
                x.HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
            End If
            a = a + 1
        Next

        Dim c As Integer
        ' Skips columns 0, 1, 4, 13 and 29 to 34, so it excludes column 12 and the 15 to 28 block
        ' used by the other layout.
        c = 清單1_dgv.Location.X + b(0) + b(1) + b(4) + b(13) + b(29) + b(30) + b(31) + b(32) + b(33) + b(34) + 7
        星1_bt.Location = New System.Drawing.Point(c, 星1_bt.Location.Y)
        星1_bt.Size = New System.Drawing.Size(b(35) + b(36) - 2, 星1_bt.Size.Height)
        c = c + b(35) + b(36)
        星2_bt.Location = New System.Drawing.Point(c, 星1_bt.Location.Y)
        星2_bt.Size = New System.Drawing.Size(b(37) + b(38) - 2, 星1_bt.Size.Height)
        c = c + b(37) + b(38)
        星3_bt.Location = New System.Drawing.Point(c, 星1_bt.Location.Y)
        星3_bt.Size = New System.Drawing.Size(b(39) + b(40) - 2, 星1_bt.Size.Height)
        c = c + b(39) + b(40)
        星4_bt.Location = New System.Drawing.Point(c, 星1_bt.Location.Y)
        星4_bt.Size = New System.Drawing.Size(b(41) + b(42) - 2, 星1_bt.Size.Height)
        c = c + b(41) + b(42)
        星5_bt.Location = New System.Drawing.Point(c, 星1_bt.Location.Y)
        星5_bt.Size = New System.Drawing.Size(b(43) + b(44) - 2, 星1_bt.Size.Height)
        c = c + b(43) + b(44)
        星6_bt.Location = New System.Drawing.Point(c, 星1_bt.Location.Y)
        星6_bt.Size = New System.Drawing.Size(b(45) + b(46) - 2, 星1_bt.Size.Height)
        c = c + b(45) + b(46)
        星7_bt.Location = New System.Drawing.Point(c, 星1_bt.Location.Y)
        星7_bt.Size = New System.Drawing.Size(b(47) + b(48) - 2, 星1_bt.Size.Height)
    End Sub

    ''' <summary>
    ''' Rebinds 虛擬表_dgv to the first table of a fresh query result, with fixed 25-pixel header and
    ''' row heights.
    ''' </summary>
    Private Sub Set_虛擬表()
        Dim ds1 As New DataSet
        虛擬表_dgv.DataSource = Nothing
        ds1.Clear()

        '----------------基本設定--------------------
        虛擬表_dgv.ColumnHeadersHeightSizeMode = Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        虛擬表_dgv.ColumnHeadersHeight = 25

        虛擬表_dgv.AllowUserToAddRows = False '隱藏最後行
        虛擬表_dgv.RowTemplate.Height = 25 '所有資料列高度

        ' PA25 carries 星1_bt's text into SQL_考勤虛擬表 and is blanked right after the call.
        PA25 = 星1_bt.Text 'Textbox抓數字資料
        SQL_考勤虛擬表() '查詢SQL
        PA25 = ""

        ' Fills a new DataSet from da, so Tables(0) holds only this query's rows.
        da.Fill(ds1)
        虛擬表_dgv.DataSource = ds1.Tables(0)
        ' Closes conn once the grid is bound.
        conn.Close() '關閉SQL連線
    End Sub
End Class
