' Loads a list of people and a one-row total from the database into two grids, lays both grids
' out, fills seven pairs of columns for each person from two other grids, and then writes the
' total into a summary report. Everything runs in one method in a fixed order: setup calls, two
' queries, column layout and colours, clearing and lookups per row, two post-processing calls, and
' then two passes that each look up a report row and either update it or insert a new one. The
' shared SQL3–SQL5 and PA fields are set just before the helper calls and cleared after them, so
' each query sees only this run's values. Columns are addressed by position, so the order of the
' columns the queries return must stay fixed.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Partial Public Class 人員薪資_實際
    ''' <summary>
    ''' Rebuilds 清單1_dgv and 合計_dgv on every call, replacing their data sources, so edits not yet
    ''' saved in either grid are lost. The list query must return at least 51 columns, because
    ''' column 50 is used by index. The total query must return at least one row, because Rows(0) is
    ''' read without a check.
    ''' </summary>
    Private Sub Set_使用者清單()

        ' Runs first because the first lookup loop below scans 總清單_dgv by ID卡號 and by the 表頭
        ' column names, so its rows must be in place before any pair is filled.
        Set_總清單()
        ' Also runs before the lookups, because the second loop reads 虛擬表_dgv by position, from
        ' column 0 as the key through column 14.
        Set_虛擬表()
        '==================================================================
        Dim 清單1_ds As New DataSet '宣告清單1_ds
        清單1_dgv.DataSource = Nothing
        清單1_ds.Clear()
        清單1_dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        清單1_dgv.ColumnHeadersHeight = 45
        清單1_dgv.AllowUserToAddRows = False '拿掉最底下空白行
        清單1_dgv.RowTemplate.Height = 35 '設定所有資料行高度

        ' The total grid gets the same header height and row height as the list so that it can sit
        ' directly under it. Its header is hidden, so it shows only the single total row.
        Dim 合計_ds As New DataSet '宣告合計_ds
        合計_dgv.DataSource = Nothing
        合計_ds.Clear()
        合計_dgv.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        合計_dgv.ColumnHeadersHeight = 45
        合計_dgv.AllowUserToAddRows = False '拿掉最底下空白行
        合計_dgv.RowTemplate.Height = 35 '設定所有資料行高度
        合計_dgv.ColumnHeadersVisible = False

        '================================================================
        If 群組1_cb.Text = "HARIAN GROUP" Then
            ' For the HARIAN GROUP choice no department condition is added, so that group's rows
            ' are not filtered out.
            SQL5 = ""
            ' Column list passed to the query helpers: the employee code alone for this group.
            SQL4 = "[MIVETRO-PGS-MSN].dbo.人員資料表.員工代碼"
        Else
            ' Any other choice appends a condition that drops rows whose department name is HARIAN
            ' GROUP. The leading " AND " means the text is joined onto a condition the query
            ' already has.
            SQL5 = " AND " & "[MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 " & "NOT LIKE 'HARIAN GROUP'"
            ' Otherwise the list is department name followed by user name.
            SQL4 = "[MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱,使用者權限管理表.姓名"
        End If
        ' PA25 holds the region combo's selected index (−1 when nothing is picked) only while the
        ' two queries run. It is cleared right after the second fill.
        PA25 = 地區_cb.SelectedIndex

        ' Emptied so that no value left over from an earlier query reaches the helpers called
        ' next.
        SQL3 = ""
        ' The level and group combo texts are copied into the shared fields just before the first
        ' helper call.
        PA14 = 級別_cb.Text
        PA19 = 群組_cb.Text
        ' After this call the shared da is filled at once and conn is closed, so the helper must
        ' leave da ready to run on conn. The list grid binds to the first table of the result.
        SQL_人員薪資表1()
        ' Fill adds the result rows to the newly created, still empty 清單1_ds, so no rows from an
        ' earlier call are mixed in.
        da.Fill(清單1_ds)                '物件欄位使用次序
        '將清單1_ds物件資料加到清單1_dgv
        清單1_dgv.DataSource = 清單1_ds.Tables(0)
        ' Closed before the second helper runs, so both queries start from a closed connection.
        conn.Close() '關閉連線
        ' The second query supplies the total row shown in 合計_dgv. Its column order must match the
        ' list's, because every index-based layout step below is applied to both grids.
        SQL_人員薪資表2()
        da.Fill(合計_ds)                '物件欄位使用次序
        '將合計_ds物件資料加到合計_dgv
        合計_dgv.DataSource = 合計_ds.Tables(0)
        ' Closed again before layout starts. Nothing below touches the database until the report
        ' passes at the end.
        conn.Close() '關閉連線

        ' Cleared so that the region index does not reach the report passes, which reuse PA25 for
        ' the year.
        PA25 = ""

        '================================================================
        清單1_dgv.Columns("Save.").FillWeight = 40
        清單1_dgv.Columns(12).Visible = True
        清單1_dgv.Columns(50).Visible = False
        清單1_dgv.Columns(0).FillWeight = 120  '設定欄寬
        清單1_dgv.Columns(4).FillWeight = 25  '設定欄寬
        '======================================================
        合計_dgv.Columns("Save.").FillWeight = 40
        合計_dgv.Columns(12).Visible = True
        合計_dgv.Columns(50).Visible = False
        合計_dgv.Columns(0).FillWeight = 120  '設定欄寬
        合計_dgv.Columns(4).FillWeight = 25  '設定欄寬
        ' Column 12 is the one data column left editable. Blank values are set to 0 so that the
        ' #,##0 format applied below shows 0 instead of an empty cell.
        For i = 0 To 清單1_dgv.Rows.Count - 1 Step +1
            ' A DBNull value's ToString is empty, so database nulls are caught by this test. A
            ' cell whose Value is Nothing would throw here instead.
            If 清單1_dgv.Rows(i).Cells(12).Value.ToString = "" Then
                清單1_dgv.Rows(i).Cells(12).Value = 0
            End If
        Next

        ' Hides columns 2–14 in one sweep. Columns 4 and 12 are shown again further down, so this
        ' hide must come first, or those two would stay hidden.
        For j As Integer = 2 To 14
            清單1_dgv.Columns(j).Visible = False
        Next
        ' Columns 29–48 are hidden, so of the filled range only 15–28 stay visible, one pair for
        ' each 星 button. The values and colours later set on 29–48 still exist but are not shown.
        For j As Integer = 29 To 48
            清單1_dgv.Columns(j).Visible = False
        Next

        ' With fill sizing, a column's width is its weight divided by the sum of the visible
        ' weights. Column 0 at 120 is therefore twice as wide as a 60 column, and column 4 at 25
        ' is less than half of one.
        For j As Integer = 15 To 28
            清單1_dgv.Columns(j).FillWeight = 60  '設定欄寬
        Next

        ' Columns 29–34 keep 60 and columns 35–48 get 40, although all of 29–48 are hidden. These
        ' weights only matter if those columns are shown again.
        For j As Integer = 29 To 34
            清單1_dgv.Columns(j).FillWeight = 60  '設定欄寬
        Next
        For j As Integer = 35 To 48
            清單1_dgv.Columns(j).FillWeight = 40  '設定欄寬
        Next
        清單1_dgv.Columns(12).Visible = True
        清單1_dgv.Columns(4).Visible = True
        ' Starts from columns 1–50 all read-only, then opens column 12 and, depending on 群組選擇_ch,
        ' column 0. This order lets the later lines override the blanket lock.
        For j As Integer = 1 To 50
            清單1_dgv.Columns(j).ReadOnly = True  '設定欄位唯讀
        Next
        ' Ticking 群組選擇_ch locks column 0; leaving it unticked keeps column 0 editable. Column 12
        ' is opened after this either way.
        If 群組選擇_ch.Checked = True Then
            清單1_dgv.Columns(0).ReadOnly = True  '設定欄位唯讀
        Else
            清單1_dgv.Columns(0).ReadOnly = False  '設定欄位唯讀
        End If
        清單1_dgv.Columns(12).ReadOnly = False  '設定欄位唯可讀


        ' The total grid gets the same hides, widths and locks as the list, so its visible columns
        ' keep the same widths and line up under the list's.
        For j As Integer = 2 To 14
            合計_dgv.Columns(j).Visible = False
        Next
        For j As Integer = 29 To 48
            合計_dgv.Columns(j).Visible = False
        Next

        For j As Integer = 15 To 28
            合計_dgv.Columns(j).FillWeight = 60  '設定欄寬
        Next

        For j As Integer = 29 To 34
            合計_dgv.Columns(j).FillWeight = 60  '設定欄寬
        Next
        For j As Integer = 35 To 48
            合計_dgv.Columns(j).FillWeight = 40  '設定欄寬
        Next
        合計_dgv.Columns(12).Visible = True
        合計_dgv.Columns(4).Visible = True
        For j As Integer = 1 To 50
            合計_dgv.Columns(j).ReadOnly = True  '設定欄位唯讀
        Next
        ' Column 0 of the total row follows the same checkbox as the list, and column 12 of the
        ' total row is left editable like the list's.
        If 群組選擇_ch.Checked = True Then
            合計_dgv.Columns(0).ReadOnly = True  '設定欄位唯讀
        Else
            合計_dgv.Columns(0).ReadOnly = False  '設定欄位唯讀
        End If

        合計_dgv.Columns(12).ReadOnly = False  '設定欄位唯可讀

        清單1_dgv.Columns(12).DefaultCellStyle.Format = "#,##0"
        清單1_dgv.Columns(13).DefaultCellStyle.Format = "#,##0"
        '================================================================================================
        For j As Integer = 4 To 11
            清單1_dgv.Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter '置中對齊
            清單1_dgv.Columns(j).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Columns 4–48 are centred in both the cells and the headers; columns 0–3 keep the default
        ' alignment.
        For j As Integer = 12 To 48
            清單1_dgv.Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter '置中對齊
            清單1_dgv.Columns(j).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' Each pair of columns shares a colour. Starting at 15 the cycle runs red, blue, green,
        ' coral, cyan, salmon, slate gray; it restarts at 29 and stops at 47–48 on green. The dark
        ' style uses the Light variant of each colour instead.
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

        '允許修改在儲存格
        清單1_dgv.EditMode = DataGridViewEditMode.EditOnEnter
        '============================================================
        合計_dgv.Columns(12).DefaultCellStyle.Format = "#,##0"
        合計_dgv.Columns(13).DefaultCellStyle.Format = "#,##0"
        '================================================================================================
        For j As Integer = 4 To 11
            合計_dgv.Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter '置中對齊
            合計_dgv.Columns(j).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
        ' The total grid gets the same alignment, so each total sits under its column's values.
        For j As Integer = 12 To 48
            合計_dgv.Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter '置中對齊
            合計_dgv.Columns(j).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

        ' The same colour cycle as the list, so each total matches the colour of the column above
        ' it.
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

        '允許修改在儲存格
        合計_dgv.EditMode = DataGridViewEditMode.EditOnEnter
        '============================================================

        Dim imageColumns As DataGridViewImageColumn = 清單1_dgv.Columns("Save.")
        ' Zoom scales the image to fit the 35-pixel row while keeping its proportions.
        imageColumns.ImageLayout = DataGridViewImageCellLayout.Zoom
        ' Each person row gets the SAVER image in the Save. column. The total row gets NULL1
        ' instead.
        For i = 0 To 清單1_dgv.Rows.Count - 1 Step +1
            清單1_dgv.Rows(i).Cells("Save.").Value = My.Resources.SAVER '設定圖片
        Next

        ' When the list shows a vertical scrollbar its data area is narrower, so 合計_dgv is made 17
        ' pixels narrower to keep its columns under the list's. Without the scrollbar both grids
        ' share the same width.
        If IsVerticalScrollBarVisible(清單1_dgv) = True Then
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

        合計_dgv.Rows(0).Cells("Save.").Value = My.Resources.NULL1 '設定圖片

        '-----------------------------------------------------------------------
        For j = 0 To 清單1_dgv.Rows.Count - 1 Step +1
            ' Columns 0 and 1 are upper-cased in place; an empty cell is left as it is. As in the
            ' earlier check, a DBNull value reads as empty, but a value of Nothing would throw.
            If 清單1_dgv.Rows(j).Cells(0).Value.ToString = "" Then
            Else
                清單1_dgv.Rows(j).Cells(0).Value = 清單1_dgv.Rows(j).Cells(0).Value.ToString.ToUpper
            End If
            If 清單1_dgv.Rows(j).Cells(1).Value.ToString = "" Then
            Else
                清單1_dgv.Rows(j).Cells(1).Value = 清單1_dgv.Rows(j).Cells(1).Value.ToString.ToUpper
            End If

            ' Blanks columns 15–48 for this row before the lookups, so a person with no matching
            ' entry shows empty pairs rather than whatever the query returned there. Columns 12
            ' and 13 are not touched.
            For z2 = 15 To 48 Step +1
                清單1_dgv.Rows(j).Cells(z2).Value = ""
            Next

            ' Scans all of 總清單_dgv for each person, so the work grows as persons × rows. When
            ' several rows match the same person and date, the later row overwrites what the
            ' earlier one wrote into the pair.
            For z = 0 To 總清單_dgv.Rows.Count - 1 Step +1
                ' The match is on the ID卡號 text. Because both sides go through ToString, a DBNull
                ' on either side reads as empty, and two blank IDs match each other.
                If 清單1_dgv.Rows(j).Cells("ID卡號").Value.ToString =
                    總清單_dgv.Rows(z).Cells("ID卡號").Value.ToString Then
                    ' Mid takes two characters starting at position 6 (counting from 1). For
                    ' button text laid out as yyyy/MM/dd that is MM, so this pair is filled only
                    ' when the month chosen in 月份2_cb equals the button's month. The texts must
                    ' match exactly: "3" does not equal "03".
                    If 月份2_cb.Text = Mid(星1_bt.Text, 6, 2) Then
                        ' The 總清單 row must also carry exactly the button's text in the 表頭(3)
                        ' column, so a row from another date in the same month is skipped.
                        If 總清單_dgv.Rows(z).Cells(表頭(3)).Value.ToString = 星1_bt.Text Then
                            ' Three fill patterns are recognised from which 表頭(4)–表頭(9) columns
                            ' are non-empty. If only 4 and 5 are filled, the pair gets (4, 5); if
                            ' 4–7 are filled, (4, 7); if 4–9 are filled, (4, 9). The pair thus
                            ' holds the first value and the last one present among 5, 7 and 9. Any
                            ' other mix, for example 4–6 filled with 7 empty, matches no branch
                            ' and leaves the pair blank.
                            If 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(j).Cells(15).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(16).Value = 總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString
                            ElseIf 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(j).Cells(15).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(16).Value = 總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString
                            ElseIf 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString <> "" Then
                                清單1_dgv.Rows(j).Cells(15).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(16).Value = 總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString
                            End If
                        End If
                    End If

                    '總清單_dgv
                    If 月份2_cb.Text = Mid(星2_bt.Text, 6, 2) Then

                        ' The same test for 星2_bt, writing columns 17 and 18. Button n writes
                        ' columns 13+2n and 14+2n, so 星1 fills 15/16 and 星7 fills 27/28.
                        If 總清單_dgv.Rows(z).Cells(表頭(3)).Value.ToString = 星2_bt.Text Then
                            ' The same three patterns as for 星1: (4, 5), (4, 7) or (4, 9),
                            ' depending on how far the filled columns reach.
                            If 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(j).Cells(17).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(18).Value = 總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString
                            ElseIf 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(j).Cells(17).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(18).Value = 總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString
                            ElseIf 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString <> "" Then
                                清單1_dgv.Rows(j).Cells(17).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(18).Value = 總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString
                            End If
                        End If

                    End If

                    '總清單_dgv
                    If 月份2_cb.Text = Mid(星3_bt.Text, 6, 2) Then
                        ' 星3_bt fills columns 19 and 20 under the same month and exact-text tests.
                        If 總清單_dgv.Rows(z).Cells(表頭(3)).Value.ToString = 星3_bt.Text Then
                            If 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(j).Cells(19).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(20).Value = 總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString
                            ElseIf 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(j).Cells(19).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(20).Value = 總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString
                            ElseIf 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString <> "" Then
                                清單1_dgv.Rows(j).Cells(19).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(20).Value = 總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString
                            End If
                        End If

                    End If

                    '總清單_dgv
                    If 月份2_cb.Text = Mid(星4_bt.Text, 6, 2) Then
                        ' 星4_bt fills columns 21 and 22.
                        If 總清單_dgv.Rows(z).Cells(表頭(3)).Value.ToString = 星4_bt.Text Then
                            If 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(j).Cells(21).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(22).Value = 總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString
                            ElseIf 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(j).Cells(21).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(22).Value = 總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString
                            ElseIf 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString <> "" Then
                                清單1_dgv.Rows(j).Cells(21).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(22).Value = 總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString
                            End If
                        End If

                    End If

                    '總清單_dgv
                    If 月份2_cb.Text = Mid(星5_bt.Text, 6, 2) Then
                        ' 星5_bt fills columns 23 and 24.
                        If 總清單_dgv.Rows(z).Cells(表頭(3)).Value.ToString = 星5_bt.Text Then
                            If 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(j).Cells(23).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(24).Value = 總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString
                            ElseIf 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(j).Cells(23).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(24).Value = 總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString
                            ElseIf 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString <> "" Then
                                清單1_dgv.Rows(j).Cells(23).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(24).Value = 總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString
                            End If

                        End If
                    End If

                    '總清單_dgv
                    If 月份2_cb.Text = Mid(星6_bt.Text, 6, 2) Then
                        ' 星6_bt fills columns 25 and 26.
                        If 總清單_dgv.Rows(z).Cells(表頭(3)).Value.ToString = 星6_bt.Text Then
                            If 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(j).Cells(25).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(26).Value = 總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString
                            ElseIf 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(j).Cells(25).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(26).Value = 總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString
                            ElseIf 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString <> "" Then
                                清單1_dgv.Rows(j).Cells(25).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(26).Value = 總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString
                            End If
                        End If

                    End If

                    '總清單_dgv
                    If 月份2_cb.Text = Mid(星7_bt.Text, 6, 2) Then
                        ' 星7_bt fills columns 27 and 28, the last pair left visible.
                        If 總清單_dgv.Rows(z).Cells(表頭(3)).Value.ToString = 星7_bt.Text Then
                            If 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(j).Cells(27).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(28).Value = 總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString
                            ElseIf 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString = "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString = "" Then
                                清單1_dgv.Rows(j).Cells(27).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(28).Value = 總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString
                            ElseIf 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(5)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(6)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(7)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(8)).Value.ToString <> "" And
                                總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString <> "" Then
                                清單1_dgv.Rows(j).Cells(27).Value = 總清單_dgv.Rows(z).Cells(表頭(4)).Value.ToString
                                清單1_dgv.Rows(j).Cells(28).Value = 總清單_dgv.Rows(z).Cells(表頭(9)).Value.ToString
                            End If
                        End If

                    End If


                End If
            Next

            '虛擬表_dgv
            For z = 0 To 虛擬表_dgv.Rows.Count - 1 Step +1
                ' Second source: the hidden column 50 is matched against 虛擬表_dgv column 0. This
                ' loop runs after the 總清單 loop, so for a matching key it overwrites that pair even
                ' when the 虛擬表 cells are empty.
                If 清單1_dgv.Rows(j).Cells(50).Value.ToString = 虛擬表_dgv.Rows(z).Cells(0).Value.ToString Then
                    ' Only the month is checked here, not the full button text. 虛擬表 columns come
                    ' in pairs after the key: 星n reads columns 2n−1 and 2n, so 星1 reads 1 and 2
                    ' and 星7 reads 13 and 14.
                    If 月份2_cb.Text = Mid(星1_bt.Text, 6, 2) Then
                        清單1_dgv.Rows(j).Cells(15).Value = 虛擬表_dgv.Rows(z).Cells(1).Value.ToString
                        清單1_dgv.Rows(j).Cells(16).Value = 虛擬表_dgv.Rows(z).Cells(2).Value.ToString

                    End If

                    ' 星2 copies 虛擬表 columns 3 and 4 into columns 17 and 18.
                    If 月份2_cb.Text = Mid(星2_bt.Text, 6, 2) Then
                        清單1_dgv.Rows(j).Cells(17).Value = 虛擬表_dgv.Rows(z).Cells(3).Value.ToString
                        清單1_dgv.Rows(j).Cells(18).Value = 虛擬表_dgv.Rows(z).Cells(4).Value.ToString

                    End If

                    ' 星3 copies 虛擬表 columns 5 and 6 into columns 19 and 20.
                    If 月份2_cb.Text = Mid(星3_bt.Text, 6, 2) Then
                        清單1_dgv.Rows(j).Cells(19).Value = 虛擬表_dgv.Rows(z).Cells(5).Value.ToString
                        清單1_dgv.Rows(j).Cells(20).Value = 虛擬表_dgv.Rows(z).Cells(6).Value.ToString

                    End If

                    ' 星4 copies 虛擬表 columns 7 and 8 into columns 21 and 22.
                    If 月份2_cb.Text = Mid(星4_bt.Text, 6, 2) Then
                        清單1_dgv.Rows(j).Cells(21).Value = 虛擬表_dgv.Rows(z).Cells(7).Value.ToString
                        清單1_dgv.Rows(j).Cells(22).Value = 虛擬表_dgv.Rows(z).Cells(8).Value.ToString

                    End If

                    ' 星5 copies 虛擬表 columns 9 and 10 into columns 23 and 24.
                    If 月份2_cb.Text = Mid(星5_bt.Text, 6, 2) Then
                        清單1_dgv.Rows(j).Cells(23).Value = 虛擬表_dgv.Rows(z).Cells(9).Value.ToString
                        清單1_dgv.Rows(j).Cells(24).Value = 虛擬表_dgv.Rows(z).Cells(10).Value.ToString
                    End If

                    ' 星6 copies 虛擬表 columns 11 and 12 into columns 25 and 26.
                    If 月份2_cb.Text = Mid(星6_bt.Text, 6, 2) Then
                        清單1_dgv.Rows(j).Cells(25).Value = 虛擬表_dgv.Rows(z).Cells(11).Value.ToString
                        清單1_dgv.Rows(j).Cells(26).Value = 虛擬表_dgv.Rows(z).Cells(12).Value.ToString
                    End If

                    ' 星7 copies 虛擬表 columns 13 and 14 into columns 27 and 28. When several buttons
                    ' share the chosen month, each matching pair is written.
                    If 月份2_cb.Text = Mid(星7_bt.Text, 6, 2) Then
                        清單1_dgv.Rows(j).Cells(27).Value = 虛擬表_dgv.Rows(z).Cells(13).Value.ToString
                        清單1_dgv.Rows(j).Cells(28).Value = 虛擬表_dgv.Rows(z).Cells(14).Value.ToString
                    End If

                End If
            Next
        Next

        ' Called only after every row's pairs are filled, so these two calls work on the finished
        ' grid, and the report values read next come after them.
        AUTO時段()
        表頭變形1()

        ' Report rows are written only when the group combo is HARIAN GROUP or empty. Any other
        ' group skips both passes.
        If 群組1_cb.Text = "HARIAN GROUP" Or 群組1_cb.Text = "" Then
            ' The year and month texts are taken as they stand from the combos.
            PA25 = 年份2_cb.Text
            PA26 = 月份2_cb.Text
            ' The start date is sent as text in yyyy/MM/dd form, the same layout whose characters
            ' 6–7 the month tests above read.
            PA27 = Format(開始日期_dtp.Value, "yyyy/MM/dd")
            ' PA30 tells the two allowed cases apart: "1" for HARIAN GROUP and "0" for an empty
            ' group.
            If 群組1_cb.Text = "HARIAN GROUP" Then
                PA30 = "1"
            Else
                PA30 = "0"
            End If


            ' Both values are read from the total row after AUTO時段 and 表頭變形1 have run. Above, cell
            ' 4 was set to "" and cell 13 to "0", so those are sent unless the two calls change
            ' them.
            PA28 = 合計_dgv.Rows(0).Cells(4).Value.ToString
            PA29 = 合計_dgv.Rows(0).Cells(13).Value.ToString
            ' Looks up the report row for these keys; dr is the shared reader that the helper
            ' leaves for the test below.
            SQL_工人薪資彙總報表_查詢()
            ' If the lookup returns a row, that row is updated; otherwise a new one is inserted. A
            ' single pass therefore does one or the other, never both.
            If dr.Read = True Then
                SQL_工人薪資彙總報表_修改()
            Else
                SQL_工人薪資彙總報表_新增()
            End If
        End If

        ' All six fields are cleared between passes. The next block rebuilds them from the same
        ' controls and the same total row.
        PA25 = ""
        PA26 = ""
        PA27 = ""
        PA28 = ""
        PA29 = ""
        PA30 = ""

        ' The second pass uses the same condition and values against the _T helpers, so either
        ' both passes run or neither does.
        If 群組1_cb.Text = "HARIAN GROUP" Or 群組1_cb.Text = "" Then
            PA25 = 年份2_cb.Text
            PA26 = 月份2_cb.Text
            PA27 = Format(開始日期_dtp.Value, "yyyy/MM/dd")
            If 群組1_cb.Text = "HARIAN GROUP" Then
                PA30 = "1"
            Else
                PA30 = "0"
            End If

            ' The total row has not changed since the first pass, so the same two values are sent
            ' again.
            PA28 = 合計_dgv.Rows(0).Cells(4).Value.ToString
            PA29 = 合計_dgv.Rows(0).Cells(13).Value.ToString
            ' Same look-up-then-update-or-insert order as the first pass, using the shared dr from
            ' this helper.
            SQL_工人薪資彙總報表_查詢_T()
            If dr.Read = True Then
                SQL_工人薪資彙總報表_修改_T()
            Else
                SQL_工人薪資彙總報表_新增_T()
            End If
        End If

        ' Emptied at the end so that no later query in the class sees this run's year, month,
        ' date, totals or group flag.
        PA25 = ""
        PA26 = ""
        PA27 = ""
        PA28 = ""
        PA29 = ""
        PA30 = ""
    End Sub

End Class
