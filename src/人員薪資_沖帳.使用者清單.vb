' Builds the payroll offset view: it loads a staff list grid and a one-row totals grid from two
' queries, gives both the same column layout, then fills seven pairs of per-day cells on the list
' from the 總清單 and 虛擬表 grids, and finally writes a summary record twice through
' query-then-update-or-insert pairs. Control passes through shared form state rather than
' parameters: the SQL3–SQL5 and PA14–PA30 fields are set just before the database calls and
' cleared after, and da, conn and dr serve as the shared adapter, connection and reader. The order
' is fixed: the two helper grids are refreshed first, the grids are bound before any column index
' is touched, the day cells are blanked before being refilled, and 合計_dgv row 0 is read only after
' the two post-processing calls run.
Partial Public Class 人員薪資_沖帳
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds both grids from scratch on every call. Every column reference below is by fixed
    ''' index, so the query results must supply at least 51 columns, including one named "Save."
    ''' that binds as an image column. If they don't, the Columns(...) lookups throw before any
    ''' styling is applied.
    ''' </summary>
    Private Sub Set_使用者清單()
        ' 總清單_dgv and 虛擬表_dgv are refreshed first because the per-row matching loop further down
        ' reads both grids. Calling them after the bind would match against stale rows.
        Set_總清單()
        Set_虛擬表()
        ' A fresh DataSet is used for each grid. The DataSource is set to Nothing before the new
        ' table is bound, so the old columns and styles are discarded and the index-based setup
        ' below starts from the new column set.
        Dim 清單1_ds As New DataSet
        Dim 合計_ds As New DataSet
        清單1_dgv.DataSource = Nothing
        清單1_ds.Clear()
        清單1_dgv.ColumnHeadersHeightSizeMode = Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        清單1_dgv.ColumnHeadersHeight = 45
        清單1_dgv.AllowUserToAddRows = False
        清單1_dgv.RowTemplate.Height = 35
        合計_dgv.DataSource = Nothing
        合計_ds.Clear()
        合計_dgv.ColumnHeadersHeightSizeMode = Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        合計_dgv.ColumnHeadersHeight = 45
        合計_dgv.AllowUserToAddRows = False
        合計_dgv.RowTemplate.Height = 35
        合計_dgv.ColumnHeadersVisible = False

        ' SQL5 is a filter fragment beginning with AND, and SQL4 is a column list. The HARIAN
        ' GROUP choice keeps only that department and lists by employee code. Any other text,
        ' including empty, excludes that department and lists by department name then name. The
        ' LIKE has no wildcard, so it acts as an equality test under the database collation.
        If Me.群組1_cb.Text = "HARIAN GROUP" Then
            SQL5 = " AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '" & "HARIAN GROUP" & "'"
            SQL4 = "[MIVETRO-PGS-MSN].dbo.人員資料表.員工代碼"
        Else
            SQL5 = " AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 NOT LIKE '" & "HARIAN GROUP" & "'"
            SQL4 = "[MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱,使用者權限管理表.姓名"
        End If
        ' These shared values are set only for the two query calls. PA25 takes the area combo's
        ' SelectedIndex (-1 when nothing is selected) and is cleared right after both fills,
        ' because the same field carries the year later on.
        PA25 = 地區_cb.SelectedIndex : SQL3 = "" : PA14 = 級別_cb.Text : PA19 = 群組_cb.Text
        SQL_人員薪資表1_1()
        ' The adapter is filled immediately after the query call, so that call is expected to
        ' leave da ready. The grid binds to the first result table, and the connection is closed
        ' before the second query reuses da and conn.
        da.Fill(清單1_ds) : 清單1_dgv.DataSource = 清單1_ds.Tables(0) : conn.Close()
        SQL_人員薪資表2_1()
        da.Fill(合計_ds) : 合計_dgv.DataSource = 合計_ds.Tables(0) : conn.Close()
        ' Clearing PA25 here keeps the area index from leaking into the summary-record calls,
        ' which give PA25 a different meaning.
        PA25 = ""

        清單1_dgv.Columns("Save.").FillWeight = 40
        清單1_dgv.Columns(12).Visible = True
        清單1_dgv.Columns(50).Visible = False
        清單1_dgv.Columns(0).FillWeight = 120
        清單1_dgv.Columns(4).FillWeight = 25

        合計_dgv.Columns("Save.").FillWeight = 40
        合計_dgv.Columns(12).Visible = True
        合計_dgv.Columns(50).Visible = False
        合計_dgv.Columns(0).FillWeight = 120
        合計_dgv.Columns(4).FillWeight = 25

        ' The image column is cast later, after the layout is done. It is declared here only so it
        ' is in scope for the Save. image loop.
        Dim imageColumn As DataGridViewImageColumn
        ' Blank amounts in column 12 become 0 so the "#,##0" format has a number to show. A
        ' database NULL converts to an empty string through ToString, which is how it is caught
        ' here.
        For i As Integer = 0 To Me.清單1_dgv.Rows.Count - 1 Step 1
            If Me.清單1_dgv.Rows(i).Cells(12).Value.ToString = "" Then Me.清單1_dgv.Rows(i).Cells(12).Value = 0
        Next
        ' Columns 2–14 are hidden, and columns 12 and 4 are re-shown after the width loops. The
        ' net result is that, of columns 2–14, only 4 and 12 stay visible, alongside 0, 1 and the
        ' day columns 15–28.
        For i As Integer = 2 To 14 Step 1
            清單1_dgv.Columns(i).Visible = False
        Next
        ' Columns 29–48 are hidden, so of the day-pair columns only 15–28 (seven pairs) appear.
        ' The loop below only ever fills 15–28.
        For i As Integer = 29 To 48 Step 1
            清單1_dgv.Columns(i).Visible = False
        Next
        ' Fill weights are relative. With weight 60 here against 120 for column 0, a day column
        ' takes half the width of column 0. The weights on hidden columns 29–48 only matter if
        ' those columns are shown again.
        For i As Integer = 15 To 28 Step 1
            清單1_dgv.Columns(i).FillWeight = 60
        Next
        ' Columns 29–34 get the same width as 15–28, and 35–48 are narrower at 40. Both ranges are
        ' hidden by the loop above.
        For i As Integer = 29 To 34 Step 1
            清單1_dgv.Columns(i).FillWeight = 60
        Next
        ' These weights apply to hidden columns and have no visible effect unless another step
        ' un-hides them.
        For i As Integer = 35 To 48 Step 1
            清單1_dgv.Columns(i).FillWeight = 40
        Next
        清單1_dgv.Columns(12).Visible = True
        清單1_dgv.Columns(4).Visible = True
        ' Every column from 1 to 50 is locked first. Column 12 is unlocked again after the
        ' checkbox branch, so that order must be kept: unlocking column 12 before this loop would
        ' be undone by it.
        For i As Integer = 1 To 50 Step 1
            清單1_dgv.Columns(i).ReadOnly = True
        Next
        ' Column 0 is editable only while the group-selection checkbox is unchecked. When it is
        ' checked, only column 12 accepts input.
        If Me.群組選擇_ch.Checked = True Then
            清單1_dgv.Columns(0).ReadOnly = True
        Else
            清單1_dgv.Columns(0).ReadOnly = False
        End If
        清單1_dgv.Columns(12).ReadOnly = False
        ' The totals grid receives the same hide, width and lock rules as the list, column for
        ' column. Its columns line up under the list's, so changing one block without the other
        ' misaligns the totals row.
        For i As Integer = 2 To 14 Step 1
            合計_dgv.Columns(i).Visible = False
        Next
        For i As Integer = 29 To 48 Step 1
            合計_dgv.Columns(i).Visible = False
        Next
        For i As Integer = 15 To 28 Step 1
            合計_dgv.Columns(i).FillWeight = 60
        Next
        For i As Integer = 29 To 34 Step 1
            合計_dgv.Columns(i).FillWeight = 60
        Next
        For i As Integer = 35 To 48 Step 1
            合計_dgv.Columns(i).FillWeight = 40
        Next
        合計_dgv.Columns(12).Visible = True
        合計_dgv.Columns(4).Visible = True
        ' The lock rules match the list's: columns 1–50 read-only, column 0 depending on the
        ' checkbox, and column 12 editable.
        For i As Integer = 1 To 50 Step 1
            合計_dgv.Columns(i).ReadOnly = True
        Next
        ' The checkbox governs column 0 on both grids identically.
        If Me.群組選擇_ch.Checked = True Then
            合計_dgv.Columns(0).ReadOnly = True
        Else
            合計_dgv.Columns(0).ReadOnly = False
        End If
        合計_dgv.Columns(12).ReadOnly = False

        清單1_dgv.Columns(12).DefaultCellStyle.Format = "#,##0"
        清單1_dgv.Columns(13).DefaultCellStyle.Format = "#,##0"
        ' Columns 4–11 are centred, although only column 4 of these is visible after the hiding
        ' above.
        For i As Integer = 4 To 11 Step 1
            清單1_dgv.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            清單1_dgv.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Amount and day columns 12–48 are right-aligned in the cell while their headers stay
        ' centred.
        For i As Integer = 12 To 48 Step 1
            清單1_dgv.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            清單1_dgv.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Paired columns share a colour, with seven colours per block of 14 columns. For example,
        ' 15/16, 29/30 and 43/44 are all red, and 17/18, 31/32 and 45/46 are all blue. The dark
        ' style swaps each colour for its lighter named variant so it stays readable on a dark
        ' background.
        If 深色風格 = False Then
            清單1_dgv.Columns(15).DefaultCellStyle.ForeColor = Color.Red
            清單1_dgv.Columns(16).DefaultCellStyle.ForeColor = Color.Red
            清單1_dgv.Columns(17).DefaultCellStyle.ForeColor = Color.Blue
            清單1_dgv.Columns(18).DefaultCellStyle.ForeColor = Color.Blue
            清單1_dgv.Columns(19).DefaultCellStyle.ForeColor = Color.Green
            清單1_dgv.Columns(20).DefaultCellStyle.ForeColor = Color.Green
            清單1_dgv.Columns(21).DefaultCellStyle.ForeColor = Color.Coral
            清單1_dgv.Columns(22).DefaultCellStyle.ForeColor = Color.Coral
            清單1_dgv.Columns(23).DefaultCellStyle.ForeColor = Color.Cyan
            清單1_dgv.Columns(24).DefaultCellStyle.ForeColor = Color.Cyan
            清單1_dgv.Columns(25).DefaultCellStyle.ForeColor = Color.Salmon
            清單1_dgv.Columns(26).DefaultCellStyle.ForeColor = Color.Salmon
            清單1_dgv.Columns(27).DefaultCellStyle.ForeColor = Color.SlateGray
            清單1_dgv.Columns(28).DefaultCellStyle.ForeColor = Color.SlateGray
            清單1_dgv.Columns(29).DefaultCellStyle.ForeColor = Color.Red
            清單1_dgv.Columns(30).DefaultCellStyle.ForeColor = Color.Red
            清單1_dgv.Columns(31).DefaultCellStyle.ForeColor = Color.Blue
            清單1_dgv.Columns(32).DefaultCellStyle.ForeColor = Color.Blue
            清單1_dgv.Columns(33).DefaultCellStyle.ForeColor = Color.Green
            清單1_dgv.Columns(34).DefaultCellStyle.ForeColor = Color.Green
            清單1_dgv.Columns(35).DefaultCellStyle.ForeColor = Color.Coral
            清單1_dgv.Columns(36).DefaultCellStyle.ForeColor = Color.Coral
            清單1_dgv.Columns(37).DefaultCellStyle.ForeColor = Color.Cyan
            清單1_dgv.Columns(38).DefaultCellStyle.ForeColor = Color.Cyan
            清單1_dgv.Columns(39).DefaultCellStyle.ForeColor = Color.Salmon
            清單1_dgv.Columns(40).DefaultCellStyle.ForeColor = Color.Salmon
            清單1_dgv.Columns(41).DefaultCellStyle.ForeColor = Color.SlateGray
            清單1_dgv.Columns(42).DefaultCellStyle.ForeColor = Color.SlateGray
            清單1_dgv.Columns(43).DefaultCellStyle.ForeColor = Color.Red
            清單1_dgv.Columns(44).DefaultCellStyle.ForeColor = Color.Red
            清單1_dgv.Columns(45).DefaultCellStyle.ForeColor = Color.Blue
            清單1_dgv.Columns(46).DefaultCellStyle.ForeColor = Color.Blue
            清單1_dgv.Columns(47).DefaultCellStyle.ForeColor = Color.Green
            清單1_dgv.Columns(48).DefaultCellStyle.ForeColor = Color.Green
        Else
            清單1_dgv.Columns(15).DefaultCellStyle.ForeColor = Color.LightPink
            清單1_dgv.Columns(16).DefaultCellStyle.ForeColor = Color.LightPink
            清單1_dgv.Columns(17).DefaultCellStyle.ForeColor = Color.LightBlue
            清單1_dgv.Columns(18).DefaultCellStyle.ForeColor = Color.LightBlue
            清單1_dgv.Columns(19).DefaultCellStyle.ForeColor = Color.LightGreen
            清單1_dgv.Columns(20).DefaultCellStyle.ForeColor = Color.LightGreen
            清單1_dgv.Columns(21).DefaultCellStyle.ForeColor = Color.LightCoral
            清單1_dgv.Columns(22).DefaultCellStyle.ForeColor = Color.LightCoral
            清單1_dgv.Columns(23).DefaultCellStyle.ForeColor = Color.LightCyan
            清單1_dgv.Columns(24).DefaultCellStyle.ForeColor = Color.LightCyan
            清單1_dgv.Columns(25).DefaultCellStyle.ForeColor = Color.LightSalmon
            清單1_dgv.Columns(26).DefaultCellStyle.ForeColor = Color.LightSalmon
            清單1_dgv.Columns(27).DefaultCellStyle.ForeColor = Color.LightSlateGray
            清單1_dgv.Columns(28).DefaultCellStyle.ForeColor = Color.LightSlateGray
            清單1_dgv.Columns(29).DefaultCellStyle.ForeColor = Color.LightPink
            清單1_dgv.Columns(30).DefaultCellStyle.ForeColor = Color.LightPink
            清單1_dgv.Columns(31).DefaultCellStyle.ForeColor = Color.LightBlue
            清單1_dgv.Columns(32).DefaultCellStyle.ForeColor = Color.LightBlue
            清單1_dgv.Columns(33).DefaultCellStyle.ForeColor = Color.LightGreen
            清單1_dgv.Columns(34).DefaultCellStyle.ForeColor = Color.LightGreen
            清單1_dgv.Columns(35).DefaultCellStyle.ForeColor = Color.LightCoral
            清單1_dgv.Columns(36).DefaultCellStyle.ForeColor = Color.LightCoral
            清單1_dgv.Columns(37).DefaultCellStyle.ForeColor = Color.LightCyan
            清單1_dgv.Columns(38).DefaultCellStyle.ForeColor = Color.LightCyan
            清單1_dgv.Columns(39).DefaultCellStyle.ForeColor = Color.LightSalmon
            清單1_dgv.Columns(40).DefaultCellStyle.ForeColor = Color.LightSalmon
            清單1_dgv.Columns(41).DefaultCellStyle.ForeColor = Color.LightSlateGray
            清單1_dgv.Columns(42).DefaultCellStyle.ForeColor = Color.LightSlateGray
            清單1_dgv.Columns(43).DefaultCellStyle.ForeColor = Color.LightPink
            清單1_dgv.Columns(44).DefaultCellStyle.ForeColor = Color.LightPink
            清單1_dgv.Columns(45).DefaultCellStyle.ForeColor = Color.LightBlue
            清單1_dgv.Columns(46).DefaultCellStyle.ForeColor = Color.LightBlue
            清單1_dgv.Columns(47).DefaultCellStyle.ForeColor = Color.LightGreen
            清單1_dgv.Columns(48).DefaultCellStyle.ForeColor = Color.LightGreen
        End If

        清單1_dgv.EditMode = DataGridViewEditMode.EditOnEnter

        合計_dgv.Columns(12).DefaultCellStyle.Format = "#,##0"
        合計_dgv.Columns(13).DefaultCellStyle.Format = "#,##0"
        ' The alignment rules are repeated for the totals grid so its cells sit exactly under the
        ' list's.
        For i As Integer = 4 To 11 Step 1
            合計_dgv.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            合計_dgv.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' This mirrors the list's right alignment for columns 12–48 on the totals row.
        For i As Integer = 12 To 48 Step 1
            合計_dgv.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
            合計_dgv.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' The same colour cycle as the list is applied, so each total matches the colour of its
        ' column above.
        If 深色風格 = False Then
            合計_dgv.Columns(15).DefaultCellStyle.ForeColor = Color.Red
            合計_dgv.Columns(16).DefaultCellStyle.ForeColor = Color.Red
            合計_dgv.Columns(17).DefaultCellStyle.ForeColor = Color.Blue
            合計_dgv.Columns(18).DefaultCellStyle.ForeColor = Color.Blue
            合計_dgv.Columns(19).DefaultCellStyle.ForeColor = Color.Green
            合計_dgv.Columns(20).DefaultCellStyle.ForeColor = Color.Green
            合計_dgv.Columns(21).DefaultCellStyle.ForeColor = Color.Coral
            合計_dgv.Columns(22).DefaultCellStyle.ForeColor = Color.Coral
            合計_dgv.Columns(23).DefaultCellStyle.ForeColor = Color.Cyan
            合計_dgv.Columns(24).DefaultCellStyle.ForeColor = Color.Cyan
            合計_dgv.Columns(25).DefaultCellStyle.ForeColor = Color.Salmon
            合計_dgv.Columns(26).DefaultCellStyle.ForeColor = Color.Salmon
            合計_dgv.Columns(27).DefaultCellStyle.ForeColor = Color.SlateGray
            合計_dgv.Columns(28).DefaultCellStyle.ForeColor = Color.SlateGray
            合計_dgv.Columns(29).DefaultCellStyle.ForeColor = Color.Red
            合計_dgv.Columns(30).DefaultCellStyle.ForeColor = Color.Red
            合計_dgv.Columns(31).DefaultCellStyle.ForeColor = Color.Blue
            合計_dgv.Columns(32).DefaultCellStyle.ForeColor = Color.Blue
            合計_dgv.Columns(33).DefaultCellStyle.ForeColor = Color.Green
            合計_dgv.Columns(34).DefaultCellStyle.ForeColor = Color.Green
            合計_dgv.Columns(35).DefaultCellStyle.ForeColor = Color.Coral
            合計_dgv.Columns(36).DefaultCellStyle.ForeColor = Color.Coral
            合計_dgv.Columns(37).DefaultCellStyle.ForeColor = Color.Cyan
            合計_dgv.Columns(38).DefaultCellStyle.ForeColor = Color.Cyan
            合計_dgv.Columns(39).DefaultCellStyle.ForeColor = Color.Salmon
            合計_dgv.Columns(40).DefaultCellStyle.ForeColor = Color.Salmon
            合計_dgv.Columns(41).DefaultCellStyle.ForeColor = Color.SlateGray
            合計_dgv.Columns(42).DefaultCellStyle.ForeColor = Color.SlateGray
            合計_dgv.Columns(43).DefaultCellStyle.ForeColor = Color.Red
            合計_dgv.Columns(44).DefaultCellStyle.ForeColor = Color.Red
            合計_dgv.Columns(45).DefaultCellStyle.ForeColor = Color.Blue
            合計_dgv.Columns(46).DefaultCellStyle.ForeColor = Color.Blue
            合計_dgv.Columns(47).DefaultCellStyle.ForeColor = Color.Green
            合計_dgv.Columns(48).DefaultCellStyle.ForeColor = Color.Green
        Else
            合計_dgv.Columns(15).DefaultCellStyle.ForeColor = Color.LightPink
            合計_dgv.Columns(16).DefaultCellStyle.ForeColor = Color.LightPink
            合計_dgv.Columns(17).DefaultCellStyle.ForeColor = Color.LightBlue
            合計_dgv.Columns(18).DefaultCellStyle.ForeColor = Color.LightBlue
            合計_dgv.Columns(19).DefaultCellStyle.ForeColor = Color.LightGreen
            合計_dgv.Columns(20).DefaultCellStyle.ForeColor = Color.LightGreen
            合計_dgv.Columns(21).DefaultCellStyle.ForeColor = Color.LightCoral
            合計_dgv.Columns(22).DefaultCellStyle.ForeColor = Color.LightCoral
            合計_dgv.Columns(23).DefaultCellStyle.ForeColor = Color.LightCyan
            合計_dgv.Columns(24).DefaultCellStyle.ForeColor = Color.LightCyan
            合計_dgv.Columns(25).DefaultCellStyle.ForeColor = Color.LightSalmon
            合計_dgv.Columns(26).DefaultCellStyle.ForeColor = Color.LightSalmon
            合計_dgv.Columns(27).DefaultCellStyle.ForeColor = Color.LightSlateGray
            合計_dgv.Columns(28).DefaultCellStyle.ForeColor = Color.LightSlateGray
            合計_dgv.Columns(29).DefaultCellStyle.ForeColor = Color.LightPink
            合計_dgv.Columns(30).DefaultCellStyle.ForeColor = Color.LightPink
            合計_dgv.Columns(31).DefaultCellStyle.ForeColor = Color.LightBlue
            合計_dgv.Columns(32).DefaultCellStyle.ForeColor = Color.LightBlue
            合計_dgv.Columns(33).DefaultCellStyle.ForeColor = Color.LightGreen
            合計_dgv.Columns(34).DefaultCellStyle.ForeColor = Color.LightGreen
            合計_dgv.Columns(35).DefaultCellStyle.ForeColor = Color.LightCoral
            合計_dgv.Columns(36).DefaultCellStyle.ForeColor = Color.LightCoral
            合計_dgv.Columns(37).DefaultCellStyle.ForeColor = Color.LightCyan
            合計_dgv.Columns(38).DefaultCellStyle.ForeColor = Color.LightCyan
            合計_dgv.Columns(39).DefaultCellStyle.ForeColor = Color.LightSalmon
            合計_dgv.Columns(40).DefaultCellStyle.ForeColor = Color.LightSalmon
            合計_dgv.Columns(41).DefaultCellStyle.ForeColor = Color.LightSlateGray
            合計_dgv.Columns(42).DefaultCellStyle.ForeColor = Color.LightSlateGray
            合計_dgv.Columns(43).DefaultCellStyle.ForeColor = Color.LightPink
            合計_dgv.Columns(44).DefaultCellStyle.ForeColor = Color.LightPink
            合計_dgv.Columns(45).DefaultCellStyle.ForeColor = Color.LightBlue
            合計_dgv.Columns(46).DefaultCellStyle.ForeColor = Color.LightBlue
            合計_dgv.Columns(47).DefaultCellStyle.ForeColor = Color.LightGreen
            合計_dgv.Columns(48).DefaultCellStyle.ForeColor = Color.LightGreen
        End If

        合計_dgv.EditMode = DataGridViewEditMode.EditOnEnter

        ' The cast requires the "Save." column to have been generated as an image column from the
        ' bound data. If it is any other column type, this line throws.
        imageColumn = CType(Me.清單1_dgv.Columns("Save."), DataGridViewImageColumn)
        ' Zoom scales the icon to fit the 35-pixel rows set earlier while keeping its proportions.
        imageColumn.ImageLayout = DataGridViewImageCellLayout.Zoom
        ' Every list row gets the same save icon. The totals row is given a different resource
        ' below, so its Save. cell does not show the icon.
        For i As Integer = 0 To Me.清單1_dgv.Rows.Count - 1 Step 1
            清單1_dgv.Rows(i).Cells("Save.").Value = My.Resources.SAVER
        Next

        ' The helper's result decides the totals width. When the list shows a vertical scroll bar,
        ' the totals grid is made 17 pixels narrower so that, with fill-mode widths, its columns
        ' stay under the list's columns. Otherwise it uses the full list width.
        If IsVerticalScrollBarVisible(清單1_dgv) Then
            合計_dgv.Size = New Size(清單1_dgv.Size.Width - 17, 合計_dgv.Size.Height)
        Else
            合計_dgv.Size = New Size(清單1_dgv.Size.Width, 合計_dgv.Size.Height)
        End If

        合計_dgv.Rows(0).Cells(0).Value = ""
        合計_dgv.Rows(0).Cells(1).Value = ""
        合計_dgv.Rows(0).Cells(4).Value = ""
        合計_dgv.Rows(0).Cells(12).Value = "0"
        合計_dgv.Rows(0).Cells(13).Value = "0"
        合計_dgv.Rows(0).Cells(15).Value = ""
        合計_dgv.Rows(0).Cells(16).Value = ""
        合計_dgv.Rows(0).Cells(17).Value = ""
        合計_dgv.Rows(0).Cells(18).Value = ""
        合計_dgv.Rows(0).Cells(19).Value = ""
        合計_dgv.Rows(0).Cells(20).Value = ""
        合計_dgv.Rows(0).Cells(21).Value = ""
        合計_dgv.Rows(0).Cells(22).Value = ""
        合計_dgv.Rows(0).Cells(23).Value = ""
        合計_dgv.Rows(0).Cells(24).Value = ""
        合計_dgv.Rows(0).Cells(25).Value = ""
        合計_dgv.Rows(0).Cells(26).Value = ""
        合計_dgv.Rows(0).Cells(27).Value = ""
        合計_dgv.Rows(0).Cells(28).Value = ""
        合計_dgv.Rows(0).Cells(29).Value = "0"
        合計_dgv.Rows(0).Cells(30).Value = "0"
        合計_dgv.Rows(0).Cells(31).Value = ""
        合計_dgv.Rows(0).Cells(32).Value = ""
        合計_dgv.Rows(0).Cells(33).Value = "0"
        合計_dgv.Rows(0).Cells(34).Value = "0"
        合計_dgv.Rows(0).Cells(35).Value = "0"
        合計_dgv.Rows(0).Cells(36).Value = "0"
        合計_dgv.Rows(0).Cells(37).Value = "0"
        合計_dgv.Rows(0).Cells(38).Value = "0"
        合計_dgv.Rows(0).Cells(39).Value = "0"
        合計_dgv.Rows(0).Cells(40).Value = "0"
        合計_dgv.Rows(0).Cells(41).Value = "0"
        合計_dgv.Rows(0).Cells(42).Value = "0"
        合計_dgv.Rows(0).Cells(43).Value = "0"
        合計_dgv.Rows(0).Cells(44).Value = "0"
        合計_dgv.Rows(0).Cells(45).Value = "0"
        合計_dgv.Rows(0).Cells(46).Value = "0"
        合計_dgv.Rows(0).Cells(47).Value = "0"
        合計_dgv.Rows(0).Cells(48).Value = "0"
        合計_dgv.Rows(0).Cells("Save.").Value = My.Resources.NULL1

        ' This is the per-row fill pass. It normalises the name cells, blanks day cells 15–48,
        ' then fills pairs 15–28 first from 總清單_dgv and then from 虛擬表_dgv. Because the 虛擬表 pass
        ' runs second, its values win wherever both sources match.
        For i As Integer = 0 To Me.清單1_dgv.Rows.Count - 1 Step 1
            ' Cells 0 and 1 are upper-cased only when non-empty. A NULL cell converts to an empty
            ' string and is left as it is.
            If 清單1_dgv.Rows(i).Cells(0).Value.ToString <> "" Then 清單1_dgv.Rows(i).Cells(0).Value = 清單1_dgv.Rows(i).Cells(0).Value.ToString.ToUpper
            If 清單1_dgv.Rows(i).Cells(1).Value.ToString <> "" Then 清單1_dgv.Rows(i).Cells(1).Value = 清單1_dgv.Rows(i).Cells(1).Value.ToString.ToUpper
            ' All day cells are cleared before matching. A row with no match in either source
            ' therefore shows blanks rather than numbers left over from the query.
            For ii As Integer = 15 To 48 Step 1
                清單1_dgv.Rows(i).Cells(ii).Value = ""
            Next
            ' This scans the whole 總清單 grid for each list row, so the cost is list rows times 總清單
            ' rows. If several rows share an ID card number, the last matching one wins for each
            ' day.
            For ii As Integer = 0 To 總清單_dgv.Rows.Count - 1 Step 1
                ' Rows are joined on the ID卡號 text, compared exactly after ToString, so
                ' differences in padding or case prevent a match.
                If 清單1_dgv.Rows(i).Cells("ID卡號").Value.ToString = 總清單_dgv.Rows(ii).Cells("ID卡號").Value.ToString Then
                    ' Mid(text, 6, 2) takes characters 6 and 7 (1-based). For a button reading in
                    ' yyyy/MM/dd form, that is the MM part. The day is filled only when its month
                    ' equals the month in 月份2_cb, so buttons for another month leave their pair
                    ' blank.
                    If Me.月份2_cb.Text = Mid(星1_bt.Text, 6, 2) Then
                        ' The 總清單 row must be for exactly this day. The cell chosen by 表頭(3) has
                        ' to equal the button text character for character.
                        If 總清單_dgv.Rows(ii).Cells(表頭(3)).Value.ToString = 星1_bt.Text Then
                            ' This picks the pair from how many of the 表頭(4)–(9) cells are filled.
                            ' With 4–5 filled, it takes (4,5); with 4–7 filled, (4,7); with all
                            ' six filled, (4,9). For example, if 4="A", 5="B", 6="C", 7="D" and 8
                            ' and 9 are empty, the cells become A and D. Any other pattern, such
                            ' as an odd count, leaves the pair blank.
                            If 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(i).Cells(15).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(16).Value = 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString
                            ElseIf 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(i).Cells(15).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(16).Value = 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString
                            ElseIf 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString <> "" Then
                                清單1_dgv.Rows(i).Cells(15).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(16).Value = 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString
                            End If
                        End If
                    End If
                    ' This is the same rule for the second day button, writing into cells 17 and
                    ' 18.
                    If Me.月份2_cb.Text = Mid(星2_bt.Text, 6, 2) Then
                        If 總清單_dgv.Rows(ii).Cells(表頭(3)).Value.ToString = 星2_bt.Text Then
                            ' This is the same three-pattern choice as the first day. The first
                            ' cell always takes 表頭(4), and the second takes the last filled of 5,
                            ' 7 or 9.
                            If 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(i).Cells(17).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(18).Value = 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString
                            ElseIf 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(i).Cells(17).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(18).Value = 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString
                            ElseIf 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString <> "" Then
                                清單1_dgv.Rows(i).Cells(17).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(18).Value = 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString
                            End If
                        End If
                    End If
                    ' This is the third day button, filling cells 19 and 20 under the same month,
                    ' date and pattern checks.
                    If Me.月份2_cb.Text = Mid(星3_bt.Text, 6, 2) Then
                        If 總清單_dgv.Rows(ii).Cells(表頭(3)).Value.ToString = 星3_bt.Text Then
                            If 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(i).Cells(19).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(20).Value = 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString
                            ElseIf 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(i).Cells(19).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(20).Value = 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString
                            ElseIf 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString <> "" Then
                                清單1_dgv.Rows(i).Cells(19).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(20).Value = 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString
                            End If
                        End If
                    End If
                    ' This is the fourth day button, filling cells 21 and 22.
                    If Me.月份2_cb.Text = Mid(星4_bt.Text, 6, 2) Then
                        If 總清單_dgv.Rows(ii).Cells(表頭(3)).Value.ToString = 星4_bt.Text Then
                            If 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(i).Cells(21).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(22).Value = 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString
                            ElseIf 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(i).Cells(21).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(22).Value = 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString
                            ElseIf 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString <> "" Then
                                清單1_dgv.Rows(i).Cells(21).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(22).Value = 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString
                            End If
                        End If
                    End If
                    ' This is the fifth day button, filling cells 23 and 24.
                    If Me.月份2_cb.Text = Mid(星5_bt.Text, 6, 2) Then
                        If 總清單_dgv.Rows(ii).Cells(表頭(3)).Value.ToString = 星5_bt.Text Then
                            If 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(i).Cells(23).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(24).Value = 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString
                            ElseIf 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(i).Cells(23).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(24).Value = 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString
                            ElseIf 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString <> "" Then
                                清單1_dgv.Rows(i).Cells(23).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(24).Value = 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString
                            End If
                        End If
                    End If
                    ' This is the sixth day button, filling cells 25 and 26.
                    If Me.月份2_cb.Text = Mid(星6_bt.Text, 6, 2) Then
                        If 總清單_dgv.Rows(ii).Cells(表頭(3)).Value.ToString = 星6_bt.Text Then
                            If 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(i).Cells(25).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(26).Value = 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString
                            ElseIf 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(i).Cells(25).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(26).Value = 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString
                            ElseIf 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString <> "" Then
                                清單1_dgv.Rows(i).Cells(25).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(26).Value = 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString
                            End If
                        End If
                    End If
                    ' This is the seventh and last day button, filling cells 27 and 28. Together
                    ' the seven buttons cover exactly the visible range 15–28.
                    If Me.月份2_cb.Text = Mid(星7_bt.Text, 6, 2) Then
                        If 總清單_dgv.Rows(ii).Cells(表頭(3)).Value.ToString = 星7_bt.Text Then
                            If 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(i).Cells(27).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(28).Value = 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString
                            ElseIf 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString = "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(i).Cells(27).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(28).Value = 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString
                            ElseIf 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(5)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(6)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(7)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(8)).Value.ToString <> "" And 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString <> "" Then
                                清單1_dgv.Rows(i).Cells(27).Value = 總清單_dgv.Rows(ii).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(i).Cells(28).Value = 總清單_dgv.Rows(ii).Cells(表頭(9)).Value.ToString
                            End If
                        End If
                    End If
                End If
            Next
            ' This second source is matched by hidden column 50 against 虛擬表 column 0, not by ID
            ' card number. Its columns 1–14 map in order onto list cells 15–28.
            For ii As Integer = 0 To Me.虛擬表_dgv.Rows.Count - 1 Step 1
                ' On a match, the values are copied even when empty. A 虛擬表 row therefore blanks
                ' any pair that 總清單 had filled for a day in the selected month.
                If 清單1_dgv.Rows(i).Cells(50).Value.ToString = 虛擬表_dgv.Rows(ii).Cells(0).Value.ToString Then
                    ' The month check is repeated per day, so only days belonging to 月份2_cb are
                    ' overwritten, just as in the 總清單 pass.
                    If Me.月份2_cb.Text = Mid(星1_bt.Text, 6, 2) Then
                        清單1_dgv.Rows(i).Cells(15).Value = 虛擬表_dgv.Rows(ii).Cells(1).Value.ToString
                        清單1_dgv.Rows(i).Cells(16).Value = 虛擬表_dgv.Rows(ii).Cells(2).Value.ToString
                    End If
                    ' 虛擬表 cells 3 and 4 go to list cells 17 and 18.
                    If Me.月份2_cb.Text = Mid(星2_bt.Text, 6, 2) Then
                        清單1_dgv.Rows(i).Cells(17).Value = 虛擬表_dgv.Rows(ii).Cells(3).Value.ToString
                        清單1_dgv.Rows(i).Cells(18).Value = 虛擬表_dgv.Rows(ii).Cells(4).Value.ToString
                    End If
                    ' 虛擬表 cells 5 and 6 go to list cells 19 and 20.
                    If Me.月份2_cb.Text = Mid(星3_bt.Text, 6, 2) Then
                        清單1_dgv.Rows(i).Cells(19).Value = 虛擬表_dgv.Rows(ii).Cells(5).Value.ToString
                        清單1_dgv.Rows(i).Cells(20).Value = 虛擬表_dgv.Rows(ii).Cells(6).Value.ToString
                    End If
                    ' 虛擬表 cells 7 and 8 go to list cells 21 and 22.
                    If Me.月份2_cb.Text = Mid(星4_bt.Text, 6, 2) Then
                        清單1_dgv.Rows(i).Cells(21).Value = 虛擬表_dgv.Rows(ii).Cells(7).Value.ToString
                        清單1_dgv.Rows(i).Cells(22).Value = 虛擬表_dgv.Rows(ii).Cells(8).Value.ToString
                    End If
                    ' 虛擬表 cells 9 and 10 go to list cells 23 and 24.
                    If Me.月份2_cb.Text = Mid(星5_bt.Text, 6, 2) Then
                        清單1_dgv.Rows(i).Cells(23).Value = 虛擬表_dgv.Rows(ii).Cells(9).Value.ToString
                        清單1_dgv.Rows(i).Cells(24).Value = 虛擬表_dgv.Rows(ii).Cells(10).Value.ToString
                    End If
                    ' 虛擬表 cells 11 and 12 go to list cells 25 and 26.
                    If Me.月份2_cb.Text = Mid(星6_bt.Text, 6, 2) Then
                        清單1_dgv.Rows(i).Cells(25).Value = 虛擬表_dgv.Rows(ii).Cells(11).Value.ToString
                        清單1_dgv.Rows(i).Cells(26).Value = 虛擬表_dgv.Rows(ii).Cells(12).Value.ToString
                    End If
                    ' 虛擬表 cells 13 and 14 go to list cells 27 and 28.
                    If Me.月份2_cb.Text = Mid(星7_bt.Text, 6, 2) Then
                        清單1_dgv.Rows(i).Cells(27).Value = 虛擬表_dgv.Rows(ii).Cells(13).Value.ToString
                        清單1_dgv.Rows(i).Cells(28).Value = 虛擬表_dgv.Rows(ii).Cells(14).Value.ToString
                    End If
                End If
            Next

        Next
        ' These two calls run only after every row's day cells are final. The totals row cells
        ' read below are taken after them, not at the point where they were reset above.
        AUTO時段()
        表頭變形1()
        ' The summary record is written only for HARIAN GROUP or an empty group choice. Other
        ' groups skip both write blocks entirely.
        If 群組1_cb.Text = "HARIAN GROUP" Or 群組1_cb.Text = "" Then
            ' The year, the month and the start date formatted as yyyy/MM/dd become the shared
            ' parameters for the lookup and the write that follows.
            PA25 = 年份2_cb.Text : PA26 = 月份2_cb.Text : PA27 = Format(開始日期_dtp.Value, "yyyy/MM/dd")
            ' PA30 flags which of the two allowed cases applies: "1" for HARIAN GROUP and "0" for
            ' an empty group.
            If 群組1_cb.Text = "HARIAN GROUP" Then
                PA30 = "1"
            Else
                PA30 = "0"
            End If
            ' The values come from the totals row after the two calls above. Before those calls,
            ' cell 4 had been set to empty and cell 13 to "0".
            PA28 = 合計_dgv.Rows(0).Cells(4).Value.ToString : PA29 = 合計_dgv.Rows(0).Cells(13).Value.ToString
            ' The reader dr is read right after this lookup, so the lookup must leave dr
            ' positioned on its result.
            SQL_工人薪資彙總報表_查詢()
            ' This is an upsert. If the lookup returned a row, the record is updated; otherwise a
            ' new one is inserted, using the same PA values.
            If dr.Read = True Then SQL_工人薪資彙總報表_修改() Else SQL_工人薪資彙總報表_新增()
        End If
        ' The parameters are cleared between the two writes so the next block rebuilds each one
        ' itself.
        PA25 = "" : PA26 = "" : PA27 = "" : PA28 = "" : PA29 = "" : PA30 = ""
        ' The same condition and parameters are rebuilt for the second record set, handled by the
        ' _T lookup, update and insert calls.
        If 群組1_cb.Text = "HARIAN GROUP" Or 群組1_cb.Text = "" Then
            PA25 = 年份2_cb.Text : PA26 = 月份2_cb.Text : PA27 = Format(開始日期_dtp.Value, "yyyy/MM/dd")
            If 群組1_cb.Text = "HARIAN GROUP" Then
                PA30 = "1"
            Else
                PA30 = "0"
            End If
            PA28 = 合計_dgv.Rows(0).Cells(4).Value.ToString : PA29 = 合計_dgv.Rows(0).Cells(13).Value.ToString
            ' The _T lookup has to run before dr.Read on the next line, in the same way as the
            ' first block.
            SQL_工人薪資彙總報表_查詢_T()
            ' The same insert-or-update choice applies here, driven by whether the _T lookup
            ' returned a row.
            If dr.Read = True Then SQL_工人薪資彙總報表_修改_T() Else SQL_工人薪資彙總報表_新增_T()
        End If
        ' All shared parameters end empty, so later calls on the form don't pick up this method's
        ' year, month, date or totals.
        PA25 = "" : PA26 = "" : PA27 = "" : PA28 = "" : PA29 = "" : PA30 = ""

    End Sub

End Class
