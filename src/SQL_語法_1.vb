''' <summary>
''' Builds the SQL text for the payroll lists, the worker salary summary report, the attendance
''' views and the work-status summary. Each method opens a connection with ConnOpen, ConnOpen_管理SQL
''' or ConnOpen_管理SQL_T, assigns the finished statement to the module-wide SQL1, and then calls
''' CmdSet_For_DGV or CmdSet_For_dr. Inputs come through shared variables instead of parameters:
''' PA-numbered strings, the flags BL, 在職 and 工人, the header array 表頭, and the fragments SQL2 to
''' SQL5. Some methods write SQL2 and SQL3 themselves and read them back a few lines later, while
''' others expect the caller to have filled SQL2, SQL4 or SQL5. One variable can mean different
''' things in different methods: PA25 is a department selector for the salary lists but a year key
''' for the summary report, so it must be set just before each call.
''' </summary>
Module SQL_語法_1
    ''' <summary>
    ''' Prepares text for a single-quoted SQL literal by doubling every apostrophe, so O'Neil
    ''' becomes O''Neil and stays inside its quotes. The LIKE wildcards % and _ are left as they
    ''' are, so a value that contains them still works as a pattern wherever it is placed after
    ''' LIKE.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function
    '==================================================================
    'DB2/INFO(彙總頁面)
    '==================================================================
    Friend Sub SQL_人員薪資表1()
        ' Turns PA25 into the department clause SQL3, which always ends with the caller's SQL5.
        ' When 工人 is True the split is skipped whatever PA25 holds. "1" removes department codes
        ' that start with 3 and "2" keeps only those codes. A value other than "-1", "0", "1" or
        ' "2", including an empty string, matches no branch, and SQL3 keeps whatever an earlier
        ' call left in it.
        If PA25 = "-1" Or PA25 = "0" Or 工人 = True Then
            SQL3 = SQL5 & ""
        ElseIf PA25 = "1" Then
            ' The leading space and AND let this fragment be appended straight after the other
            ' conditions in SQL2.
            SQL3 = " AND 使用者權限管理表.部門 NOT LIKE '3%' " & SQL5
        ElseIf PA25 = "2" Then
            SQL3 = " AND 使用者權限管理表.部門 LIKE '3%' " & SQL5
        End If
        ' BL chooses between two statement shapes. When it is False, SQL2 opens its own WHERE
        ' clause. When it is True, the SELECT carries a fixed WHERE that limits 級別 to 05 through
        ' 09, and SQL2 is appended with a leading AND. The two sets of SQL2 strings therefore
        ' cannot be swapped between the branches.
        If BL = False Then
            Call ConnOpen()
            ' 在職 sets the CC63 value the rows must have: 0 when True and 1 when False. 工人 then
            ' splits the accounts by department code, with codes starting with 9 on the worker
            ' side and every other code on the administrative side.
            If 在職 = True Then
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    ' Worker rows also exclude names that start with 未啟用. 級別 must contain PA14 and
                    ' the department name must contain PA19, so an empty PA14 or PA19 adds no
                    ' limit on values that exist. 部門名稱 comes from the outer-joined personnel
                    ' table, though, and an account with no matching row there has NULL, which
                    ' fails even LIKE '%%'. Such accounts therefore drop out of the result.
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 0) AND 使用者權限管理表.部門 LIKE N'9%' AND 使用者權限管理表.姓名 NOT LIKE '未啟用%' AND 
                                    使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    ' Builds the same filter as the worker clause for department codes that do not
                    ' start with 9, without the 未啟用 name test.
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 0) AND 使用者權限管理表.部門 NOT LIKE N'9%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' 
                                                       AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                End If
            Else
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    ' For CC63 = 1 the worker clause adds 姓名 NOT LIKE 'TEST%'. 姓名 has no table
                    ' prefix here, so it resolves only while no other joined table has a column of
                    ' that name.
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 LIKE N'9%' AND 使用者權限管理表.姓名 NOT LIKE '未啟用%' AND 
                                    姓名 NOT LIKE 'TEST%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    ' Only this branch leaves out the 部門名稱 filter on PA19. Inactive administrative
                    ' accounts with no matching personnel row stay in the result, and PA19 has no
                    ' effect on it.
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 NOT LIKE N'9%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'" & SQL3
                End If
            End If
            ' The column order is fixed: department name, name, department, card number, employee
            ' code, post and join date, then 級別 repeated under many 表頭 headings. The headings run
            ' 表頭(64), then 31 to 43, then 58 to 63, then 44 to 57. Those repeated columns start
            ' out holding the raw 級別 or 薪資 whatever their heading says, and two equal 表頭 entries
            ' would give two columns with the same name. The join to HX空白圖片 on 姓名 = 選擇 repeats an
            ' account once for each matching 選擇 row. The text ends with ORDER BY and SQL4, so SQL4
            ' must be a non-empty ordering list that is valid for these names.
            SQL1 = "SELECT       [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 AS [" & 表頭(25) & "],使用者權限管理表.姓名 AS [" & 表頭(0) & "], 使用者權限管理表.部門 AS [" & 表頭(19) & "], 
                                  使用者權限管理表.ID卡號, [MIVETRO-PGS-MSN].dbo.人員資料表.員工代碼 AS [STT], [MIVETRO-PGS-MSN].dbo.人員資料表.員工崗位 AS [" & 表頭(24) & "],  
                                 [MIVETRO-PGS-MSN].dbo.人員資料表.入職日 AS [" & 表頭(22) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(1) & "], 使用者權限管理表.級別 AS [" & 表頭(20) & "], 使用者權限管理表.級別 AS [" & 表頭(21) & "], 
                                 [MIVETRO-PGS-MSN].dbo.人員資料表.群組 AS [" & 表頭(30) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資狀態 AS [" & 表頭(26) & "], 
                                 [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(27) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(28) & "], 
                                 [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [總數], 使用者權限管理表.級別 AS [" & 表頭(64) & "], 使用者權限管理表.級別 AS [" & 表頭(31) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(32) & "], 使用者權限管理表.級別 AS [" & 表頭(33) & "], 使用者權限管理表.級別 AS [" & 表頭(34) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(35) & "], 使用者權限管理表.級別 AS [" & 表頭(36) & "], 使用者權限管理表.級別 AS [" & 表頭(37) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(38) & "], 使用者權限管理表.級別 AS [" & 表頭(39) & "], 使用者權限管理表.級別 AS [" & 表頭(40) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(41) & "], 使用者權限管理表.級別 AS [" & 表頭(42) & "], 使用者權限管理表.級別 AS [" & 表頭(43) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(58) & "], 使用者權限管理表.級別 AS [" & 表頭(59) & "], 使用者權限管理表.級別 AS [" & 表頭(60) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(61) & "], 使用者權限管理表.級別 AS [" & 表頭(62) & "], 使用者權限管理表.級別 AS [" & 表頭(63) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(44) & "], 使用者權限管理表.級別 AS [" & 表頭(45) & "], 使用者權限管理表.級別 AS [" & 表頭(46) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(47) & "], 使用者權限管理表.級別 AS [" & 表頭(48) & "], 使用者權限管理表.級別 AS [" & 表頭(49) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(50) & "], 使用者權限管理表.級別 AS [" & 表頭(51) & "], 使用者權限管理表.級別 AS [" & 表頭(52) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(53) & "], 使用者權限管理表.級別 AS [" & 表頭(54) & "], 使用者權限管理表.級別 AS [" & 表頭(55) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(56) & "], 使用者權限管理表.級別 AS [" & 表頭(57) & "], HX空白圖片.圖片 AS [Save.], 使用者權限管理表.帳號
                    FROM          使用者權限管理表 LEFT OUTER JOIN
                                  HX空白圖片 ON 使用者權限管理表.姓名 = HX空白圖片.選擇 LEFT OUTER JOIN
                                 [MIVETRO-PGS-MSN].dbo.人員資料表 ON 使用者權限管理表.帳號 = [MIVETRO-PGS-MSN].dbo.人員資料表.帳號 " & SQL2 & "
                    ORDER BY     " & SQL4
            ' Runs only after SQL1 holds the whole statement, including the ORDER BY text taken
            ' from SQL4.
            Call CmdSet_For_DGV()
        Else
            ' This is the BL True side. Every SQL2 built here starts with AND, because it is
            ' appended after the fixed 級別 05 to 09 condition.
            Call ConnOpen()
            If 在職 = True Then
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    ' This active worker clause has no 未啟用 name filter. It limits only CC63, the 9
                    ' department prefix, PA14, PA19 and SQL3.
                    SQL2 = " AND (使用者權限管理表.CC63 = 0) AND (使用者權限管理表.部門 LIKE '9%') AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'
                                AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    SQL2 = " AND (使用者權限管理表.CC63 = 0) AND (使用者權限管理表.部門 NOT LIKE '9%') AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'
                                                AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                End If
            Else
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    ' On this side the inactive worker clause keeps the 未啟用 filter but drops the
                    ' TEST name filter that the BL False side uses.
                    SQL2 = " AND (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 LIKE N'9%' AND 使用者權限管理表.姓名 NOT LIKE '未啟用%' AND 
                                  使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    ' Here the inactive administrative clause does include the PA19 filter, unlike
                    ' its BL False counterpart, so accounts without a personnel row are dropped.
                    SQL2 = " AND (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 NOT LIKE N'9%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'
                                                AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                End If
            End If
            ' The outer WHERE keeps 級別 values equal to 05, 06, 07, 08 or 09, since these LIKE
            ' patterns have no wildcards. SQL2 then narrows the set further. For example, PA14 =
            ' "7" turns into 級別 LIKE '%7%', which leaves only 07, while an empty PA14 keeps all
            ' five.
            SQL1 = "SELECT     [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 AS [" & 表頭(25) & "], 使用者權限管理表.姓名 AS [" & 表頭(0) & "], 使用者權限管理表.部門 AS [" & 表頭(19) & "], 
                                使用者權限管理表.ID卡號, [MIVETRO-PGS-MSN].dbo.人員資料表.員工代碼 AS [STT], [MIVETRO-PGS-MSN].dbo.人員資料表.員工崗位 AS [" & 表頭(24) & "], 
                               [MIVETRO-PGS-MSN].dbo.人員資料表.入職日 AS [" & 表頭(22) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(1) & "], 使用者權限管理表.級別 AS [" & 表頭(20) & "], 使用者權限管理表.級別 AS [" & 表頭(21) & "], 
                               [MIVETRO-PGS-MSN].dbo.人員資料表.群組 AS [" & 表頭(30) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資狀態 AS [" & 表頭(26) & "], 
                               [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(27) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(28) & "], 
                               [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [總數], 使用者權限管理表.級別 AS [" & 表頭(64) & "], 使用者權限管理表.級別 AS [" & 表頭(31) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(32) & "], 使用者權限管理表.級別 AS [" & 表頭(33) & "], 使用者權限管理表.級別 AS [" & 表頭(34) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(35) & "], 使用者權限管理表.級別 AS [" & 表頭(36) & "], 使用者權限管理表.級別 AS [" & 表頭(37) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(38) & "], 使用者權限管理表.級別 AS [" & 表頭(39) & "], 使用者權限管理表.級別 AS [" & 表頭(40) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(41) & "], 使用者權限管理表.級別 AS [" & 表頭(42) & "], 使用者權限管理表.級別 AS [" & 表頭(43) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(58) & "], 使用者權限管理表.級別 AS [" & 表頭(59) & "], 使用者權限管理表.級別 AS [" & 表頭(60) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(61) & "], 使用者權限管理表.級別 AS [" & 表頭(62) & "], 使用者權限管理表.級別 AS [" & 表頭(63) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(44) & "], 使用者權限管理表.級別 AS [" & 表頭(45) & "], 使用者權限管理表.級別 AS [" & 表頭(46) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(47) & "], 使用者權限管理表.級別 AS [" & 表頭(48) & "], 使用者權限管理表.級別 AS [" & 表頭(49) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(50) & "], 使用者權限管理表.級別 AS [" & 表頭(51) & "], 使用者權限管理表.級別 AS [" & 表頭(52) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(53) & "], 使用者權限管理表.級別 AS [" & 表頭(54) & "], 使用者權限管理表.級別 AS [" & 表頭(55) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(56) & "], 使用者權限管理表.級別 AS [" & 表頭(57) & "], HX空白圖片.圖片 AS [Save.], 使用者權限管理表.帳號
                    FROM        使用者權限管理表 LEFT OUTER JOIN
                                HX空白圖片 ON 使用者權限管理表.姓名 = HX空白圖片.選擇 LEFT OUTER JOIN
                                [MIVETRO-PGS-MSN].dbo.人員資料表 ON 使用者權限管理表.帳號 = [MIVETRO-PGS-MSN].dbo.人員資料表.帳號
                    WHERE      (使用者權限管理表.級別 LIKE '05' OR 使用者權限管理表.級別 LIKE '06' OR 使用者權限管理表.級別 LIKE '07' OR 使用者權限管理表.級別 LIKE '08' OR 
                                使用者權限管理表.級別 LIKE '09') " & SQL2 & " 
                    ORDER BY     " & SQL4
            ' SQL1 is fully built at this point; the BL True and BL False branches each end with
            ' this same call.
            Call CmdSet_For_DGV()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same PA25 handling, branches, filters and columns as SQL_人員薪资表1, but adds TOP(1) to
    ''' the SELECT so that at most one row comes back. Keep the two methods' filters in step,
    ''' because both return the same column layout.
    ''' </summary>
    Friend Sub SQL_人員薪資表2()
        ' Maps PA25 into SQL3 the same way as SQL_人員薪資表1, so an empty PA25 again leaves SQL3 as it
        ' was.
        If PA25 = "-1" Or PA25 = "0" Or 工人 = True Then
            SQL3 = SQL5 & ""
        ElseIf PA25 = "1" Then
            SQL3 = " AND 使用者權限管理表.部門 NOT LIKE '3%' " & SQL5
        ElseIf PA25 = "2" Then
            SQL3 = " AND 使用者權限管理表.部門 LIKE '3%' " & SQL5
        End If
        ' BL False builds an SQL2 that opens with WHERE, and BL True builds one that opens with
        ' AND, as in the full-list method.
        If BL = False Then
            Call ConnOpen()
            If 在職 = True Then
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    ' Uses the active worker filter from SQL_人員薪資表1: CC63 = 0, department prefix
                    ' 9, no 未啟用 names, and the PA14 and PA19 substrings.
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 0) AND 使用者權限管理表.部門 LIKE N'9%' AND 使用者權限管理表.姓名 NOT LIKE '未啟用%' AND 
                                    使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 0) AND 使用者權限管理表.部門 NOT LIKE N'9%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' 
                                                       AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                End If
            Else
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 LIKE N'9%' AND 使用者權限管理表.姓名 NOT LIKE '未啟用%' AND 
                                    姓名 NOT LIKE 'TEST%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    ' As in the full-list method, the inactive administrative clause on the BL
                    ' False side has no PA19 condition.
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 NOT LIKE N'9%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'" & SQL3
                End If
            End If
            ' With TOP(1), the one row returned is the first in SQL4 order. If SQL4 does not give
            ' a unique order, SQL Server may return any of the tied rows.
            SQL1 = "SELECT  TOP(1) [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 AS [" & 表頭(25) & "],使用者權限管理表.姓名 AS [" & 表頭(0) & "], 使用者權限管理表.部門 AS [" & 表頭(19) & "], 
                                    使用者權限管理表.ID卡號, [MIVETRO-PGS-MSN].dbo.人員資料表.員工代碼 AS [STT], [MIVETRO-PGS-MSN].dbo.人員資料表.員工崗位 AS [" & 表頭(24) & "],  
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.入職日 AS [" & 表頭(22) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(1) & "], 使用者權限管理表.級別 AS [" & 表頭(20) & "], 使用者權限管理表.級別 AS [" & 表頭(21) & "], 
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.群組 AS [" & 表頭(30) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資狀態 AS [" & 表頭(26) & "], 
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(27) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(28) & "], 
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [總數], 使用者權限管理表.級別 AS [" & 表頭(64) & "], 使用者權限管理表.級別 AS [" & 表頭(31) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(32) & "], 使用者權限管理表.級別 AS [" & 表頭(33) & "], 使用者權限管理表.級別 AS [" & 表頭(34) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(35) & "], 使用者權限管理表.級別 AS [" & 表頭(36) & "], 使用者權限管理表.級別 AS [" & 表頭(37) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(38) & "], 使用者權限管理表.級別 AS [" & 表頭(39) & "], 使用者權限管理表.級別 AS [" & 表頭(40) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(41) & "], 使用者權限管理表.級別 AS [" & 表頭(42) & "], 使用者權限管理表.級別 AS [" & 表頭(43) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(58) & "], 使用者權限管理表.級別 AS [" & 表頭(59) & "], 使用者權限管理表.級別 AS [" & 表頭(60) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(61) & "], 使用者權限管理表.級別 AS [" & 表頭(62) & "], 使用者權限管理表.級別 AS [" & 表頭(63) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(44) & "], 使用者權限管理表.級別 AS [" & 表頭(45) & "], 使用者權限管理表.級別 AS [" & 表頭(46) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(47) & "], 使用者權限管理表.級別 AS [" & 表頭(48) & "], 使用者權限管理表.級別 AS [" & 表頭(49) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(50) & "], 使用者權限管理表.級別 AS [" & 表頭(51) & "], 使用者權限管理表.級別 AS [" & 表頭(52) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(53) & "], 使用者權限管理表.級別 AS [" & 表頭(54) & "], 使用者權限管理表.級別 AS [" & 表頭(55) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(56) & "], 使用者權限管理表.級別 AS [" & 表頭(57) & "], HX空白圖片.圖片 AS [Save.], 使用者權限管理表.帳號
                    FROM            使用者權限管理表 LEFT OUTER JOIN
                                    HX空白圖片 ON 使用者權限管理表.姓名 = HX空白圖片.選擇 LEFT OUTER JOIN
                                   [MIVETRO-PGS-MSN].dbo.人員資料表 ON 使用者權限管理表.帳號 = [MIVETRO-PGS-MSN].dbo.人員資料表.帳號 " & SQL2 & "
                    ORDER BY       " & SQL4
            Call CmdSet_For_DGV()
        Else
            ' BL True side of the single-row query; SQL2 is added after the fixed 級別 condition
            ' below.
            Call ConnOpen()
            If 在職 = True Then
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    SQL2 = " AND (使用者權限管理表.CC63 = 0) AND (使用者權限管理表.部門 LIKE '9%') AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'
                                AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    SQL2 = " AND (使用者權限管理表.CC63 = 0) AND (使用者權限管理表.部門 NOT LIKE '9%') AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'
                                                AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                End If
            Else
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    SQL2 = " AND (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 LIKE N'9%' AND 使用者權限管理表.姓名 NOT LIKE '未啟用%' AND 
                                  使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    SQL2 = " AND (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 NOT LIKE N'9%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'
                                                AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                End If
            End If
            ' Builds the BL True single-row query: the fixed 級別 05 to 09 condition plus SQL2, with
            ' TOP(1) over the SQL4 ordering.
            SQL1 = "SELECT  TOP(1) [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 AS [" & 表頭(25) & "], 使用者權限管理表.姓名 AS [" & 表頭(0) & "], 使用者權限管理表.部門 AS [" & 表頭(19) & "], 
                                    使用者權限管理表.ID卡號, [MIVETRO-PGS-MSN].dbo.人員資料表.員工代碼 AS [STT], [MIVETRO-PGS-MSN].dbo.人員資料表.員工崗位 AS [" & 表頭(24) & "], 
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.入職日 AS [" & 表頭(22) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(1) & "], 使用者權限管理表.級別 AS [" & 表頭(20) & "], 使用者權限管理表.級別 AS [" & 表頭(21) & "], 
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.群組 AS [" & 表頭(30) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資狀態 AS [" & 表頭(26) & "], 
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(27) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(28) & "], 
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [總數], 使用者權限管理表.級別 AS [" & 表頭(64) & "], 使用者權限管理表.級別 AS [" & 表頭(31) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(32) & "], 使用者權限管理表.級別 AS [" & 表頭(33) & "], 使用者權限管理表.級別 AS [" & 表頭(34) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(35) & "], 使用者權限管理表.級別 AS [" & 表頭(36) & "], 使用者權限管理表.級別 AS [" & 表頭(37) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(38) & "], 使用者權限管理表.級別 AS [" & 表頭(39) & "], 使用者權限管理表.級別 AS [" & 表頭(40) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(41) & "], 使用者權限管理表.級別 AS [" & 表頭(42) & "], 使用者權限管理表.級別 AS [" & 表頭(43) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(58) & "], 使用者權限管理表.級別 AS [" & 表頭(59) & "], 使用者權限管理表.級別 AS [" & 表頭(60) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(61) & "], 使用者權限管理表.級別 AS [" & 表頭(62) & "], 使用者權限管理表.級別 AS [" & 表頭(63) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(44) & "], 使用者權限管理表.級別 AS [" & 表頭(45) & "], 使用者權限管理表.級別 AS [" & 表頭(46) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(47) & "], 使用者權限管理表.級別 AS [" & 表頭(48) & "], 使用者權限管理表.級別 AS [" & 表頭(49) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(50) & "], 使用者權限管理表.級別 AS [" & 表頭(51) & "], 使用者權限管理表.級別 AS [" & 表頭(52) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(53) & "], 使用者權限管理表.級別 AS [" & 表頭(54) & "], 使用者權限管理表.級別 AS [" & 表頭(55) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(56) & "], 使用者權限管理表.級別 AS [" & 表頭(57) & "], HX空白圖片.圖片 AS [Save.], 使用者權限管理表.帳號
                    FROM            使用者權限管理表 LEFT OUTER JOIN
                                    HX空白圖片 ON 使用者權限管理表.姓名 = HX空白圖片.選擇 LEFT OUTER JOIN
                                    [MIVETRO-PGS-MSN].dbo.人員資料表 ON 使用者權限管理表.帳號 = [MIVETRO-PGS-MSN].dbo.人員資料表.帳號
                    WHERE          (使用者權限管理表.級別 LIKE '05' OR 使用者權限管理表.級別 LIKE '06' OR 使用者權限管理表.級別 LIKE '07' OR 使用者權限管理表.級別 LIKE '08' OR 
                                    使用者權限管理表.級別 LIKE '09') " & SQL2 & " 
                    ORDER BY        " & SQL4
            Call CmdSet_For_DGV()
        End If
    End Sub
    ''' <summary>
    ''' The key is year PA25, month PA26, week PA27 and flag PA30. Here PA25 is a year, not the
    ''' department selector used by the salary lists.
    ''' </summary>
    Friend Sub SQL_工人薪資彙總報表_查詢()
        Call ConnOpen_管理SQL()
        ' Reads 金額 for one report key. 年, 月 and 周 are compared with LIKE, which acts as equality
        ' unless a value contains % or _, while 特殊 uses =. If the key has no row, the result is
        ' empty.
        SQL1 = "SELECT 金額 FROM 工人薪資彙總報表 WHERE 年 LIKE N'" & SqlText(PA25) & "' AND 月 LIKE N'" & SqlText(PA26) & "' AND 周 LIKE N'" & SqlText(PA27) & "' AND 特殊 = N'" & SqlText(PA30) & "'"
        Call CmdSet_For_dr()
    End Sub
    Friend Sub SQL_工人薪資彙總報表_新增()
        Call ConnOpen_管理SQL()
        ' Inserts one report row built from PA25 to PA30. 人數 and 金額 are written as N-quoted text,
        ' so the database converts them to the column types. Nothing here checks whether a row
        ' with the same 年, 月, 周 and 特殊 already exists, so two calls for one key store two rows
        ' unless the table refuses them. The query method reads the same key.
        SQL1 = "INSERT INTO 工人薪資彙總報表 (年, 月, 周, 人數, 金額, 特殊) 
                VALUES (N'" & SqlText(PA25) & "',N'" & SqlText(PA26) & "',N'" & SqlText(PA27) & "',N'" & SqlText(PA28) & "',N'" & SqlText(PA29) & "',N'" & SqlText(PA30) & "')"
        Call CmdSet_For_dr()
    End Sub
    Friend Sub SQL_工人薪資彙總報表_修改()
        Call ConnOpen_管理SQL()
        ' Updates 人數 and 金額 on the rows that match the same key as the query method, so PA25,
        ' PA26, PA27 and PA30 must be set the same way for both. When no row matches, nothing
        ' changes. When the key values contain wildcards, every row that matches is updated.
        SQL1 = "UPDATE 工人薪資彙總報表 SET 人數 = N'" & SqlText(PA28) & "', 金額 = N'" & SqlText(PA29) & "'
                WHERE 年 LIKE N'" & SqlText(PA25) & "' AND 月 LIKE N'" & SqlText(PA26) & "' AND 周 LIKE N'" & SqlText(PA27) & "' AND 特殊 = N'" & SqlText(PA30) & "'"
        Call CmdSet_For_dr()
    End Sub
    '=====================================
    Friend Sub SQL_工人薪資彙總報表_查詢_T()
        ' The _T methods repeat the report query, insert and update after ConnOpen_管理SQL_T instead
        ' of ConnOpen_管理SQL, using the same PA25 to PA30 inputs and the same key rules.
        Call ConnOpen_管理SQL_T()
        SQL1 = "SELECT 金額 FROM 工人薪資彙總報表 WHERE 年 LIKE N'" & SqlText(PA25) & "' AND 月 LIKE N'" & SqlText(PA26) & "' AND 周 LIKE N'" & SqlText(PA27) & "' AND 特殊 = N'" & SqlText(PA30) & "'"
        Call CmdSet_For_dr()
    End Sub
    Friend Sub SQL_工人薪資彙總報表_新增_T()
        Call ConnOpen_管理SQL_T()
        ' Inserts the same row as SQL_工人薪資彙總報表_新增 on the _T connection; it also does not check for
        ' an existing key.
        SQL1 = "INSERT INTO 工人薪資彙總報表 (年, 月, 周, 人數, 金額, 特殊) 
                VALUES (N'" & SqlText(PA25) & "',N'" & SqlText(PA26) & "',N'" & SqlText(PA27) & "',N'" & SqlText(PA28) & "',N'" & SqlText(PA29) & "',N'" & SqlText(PA30) & "')"
        Call CmdSet_For_dr()
    End Sub
    Friend Sub SQL_工人薪資彙總報表_修改_T()
        Call ConnOpen_管理SQL_T()
        ' Runs the same keyed update on the _T connection. A key missing there changes nothing
        ' even if it exists on the other connection.
        SQL1 = "UPDATE 工人薪資彙總報表 SET 人數 = N'" & SqlText(PA28) & "', 金額 = N'" & SqlText(PA29) & "'
                WHERE 年 LIKE N'" & SqlText(PA25) & "' AND 月 LIKE N'" & SqlText(PA26) & "' AND 周 LIKE N'" & SqlText(PA27) & "' AND 特殊 = N'" & SqlText(PA30) & "'"
        Call CmdSet_For_dr()
    End Sub

    '==================================================================
    'PGS-MSN(人員薪資彙總表)
    '==================================================================
    Friend Sub SQL_考勤虛擬表()
        Call ConnOpen_管理SQL()
        ' Reads virtual attendance rows whose 日期 matches PA25. Each row holds the account, a
        ' first-half and second-half column for each day from 一 to 六 and 日, and the date. PA25
        ' follows LIKE, so % or _ in it widen the match.
        SQL1 = "SELECT  帳號, 一上, 一下, 二上, 二下, 三上, 三下, 四上, 四下, 五上, 五下, 六上, 六下, 日上, 日下, 日期
                FROM    虛擬考勤明細表  WHERE  (日期 LIKE '" & SqlText(PA25) & "')"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_考勤總明細()
        ' Keeps every 萬年曆 date whose first seven characters equal PA2, a slash and PA3, even when
        ' no attendance record exists for it; on those dates the QQ columns are NULL. A
        ' four-character PA2 and a two-digit PA3 give a seven-character pattern. A one-digit month
        ' gives six characters, which can never equal a seven-character prefix, so no rows come
        ' back. There is no card filter, so a date appears once for each attendance record on that
        ' day.
        Call ConnOpen_管理SQL()
        ' 星期 is returned twice, as MGB and under 表頭(2). QQ.第一 is repeated under 表頭(4) to 表頭(16)
        ' after the six raw 第 columns, so those heading columns start out holding 第一. 加班 and 假日
        ' close the list, and the rows are sorted by month and then date.
        SQL1 = "SELECT    QQ.ID卡號, 萬年曆.星期 AS MGB, 萬年曆.星期 AS [" & 表頭(2) & "], 萬年曆.日期 AS [" & 表頭(3) & "], QQ.第一, QQ.第二, QQ.第三, QQ.第四, QQ.第五, QQ.第六, 
                          QQ.第一 AS [" & 表頭(4) & "], QQ.第一 AS [" & 表頭(5) & "], QQ.第一 AS [" & 表頭(6) & "], QQ.第一 AS [" & 表頭(7) & "], QQ.第一 AS [" & 表頭(8) & "],
                          QQ.第一 AS [" & 表頭(9) & "], QQ.第一 AS [" & 表頭(10) & "], QQ.第一 AS [" & 表頭(11) & "], QQ.第一 AS [" & 表頭(12) & "], QQ.第一 AS [" & 表頭(13) & "],
                          QQ.第一 AS [" & 表頭(14) & "], QQ.第一 AS [" & 表頭(15) & "], QQ.第一 AS [" & 表頭(16) & "], QQ.加班 AS [" & 表頭(17) & "], 萬年曆.假日 AS [" & 表頭(18) & "]
                FROM      萬年曆 LEFT OUTER JOIN  (SELECT  ID卡號, 日期, 第一, 第二, 第三, 第四, 第五, 第六, 加班
                          FROM    人事考勤明細表) AS QQ ON 萬年曆.日期 = QQ.日期
                WHERE    (LEFT(萬年曆.日期, 7) LIKE '" & SqlText(PA2) & "/" & SqlText(PA3) & "')
                ORDER BY  LEFT(萬年曆.日期, 7), 萬年曆.日期"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_考勤級別讀取()
        Call ConnOpen()
        ' First looks up the 級別 of the person named PA47. Nothing in this method reads that result
        ' before SQL1 is replaced by the level-list query below.
        SQL1 = "SELECT 級別 FROM 使用者權限管理表 WHERE (姓名 LIKE N'" & SqlText(PA47) & "')"
        Call CmdSet_For_dr()
        ' Builds a sorted list of distinct 級別 values; GROUP BY collapses duplicates into one row
        ' each.
        If BL = False Then
            Call ConnOpen()
            ' With PA empty, the list covers every account whose CC63 matches 在職: 0 when True and
            ' 1 when False.
            If PA = "" Then
                If 在職 = True Then
                    SQL2 = " WHERE (CC63 = 0)"
                Else
                    SQL2 = " WHERE (CC63 = 1)"
                End If
                SQL1 = "SELECT  級別 FROM 使用者權限管理表 " & SQL2 & " GROUP BY 級別 ORDER BY 級別"
            Else
                ' When PA holds search text, a login level of "00" drops the CC63 condition, so
                ' levels from both CC63 values are listed. Any other level keeps the 在職-based
                ' condition, which now starts with AND because the search has already opened the
                ' WHERE clause.
                If 登入人級別 = "00" Then
                    SQL2 = ""
                Else
                    If 在職 = True Then
                        SQL2 = " AND (CC63 = 0)"
                    Else
                        SQL2 = " AND (CC63 = 1)"
                    End If
                End If
                ' PA is matched as a substring of 姓名, 帳號, 密碼, 部門 or 職稱. An account that matches
                ' any one of these contributes its 級別 before grouping.
                SQL1 = "SELECT    級別 FROM 使用者權限管理表 
                        WHERE   ((姓名 LIKE N'%" & SqlText(PA) & "%') OR (帳號 LIKE N'%" & SqlText(PA) & "%') OR (密碼 LIKE N'%" & SqlText(PA) & "%') OR 
                                 (部門 LIKE N'%" & SqlText(PA) & "%') OR (職稱 LIKE N'%" & SqlText(PA) & "%')) " & SQL2 & "
                        GROUP BY 級別  ORDER BY  級別"
            End If
            ' SQL1 now holds the level list, which replaces the earlier single-person lookup.
            Call CmdSet_For_dr()
        Else
            ' The BL True side builds the level list with the same PA, 在職 and 登入人級別 rules as
            ' above.
            Call ConnOpen()
            If PA = "" Then
                If 在職 = True Then
                    SQL2 = " WHERE (CC63 = 0)"
                Else
                    SQL2 = " WHERE (CC63 = 1)"
                End If
                SQL1 = "SELECT  級別 FROM 使用者權限管理表 " & SQL2 & " GROUP BY 級別 ORDER BY 級別"
            Else
                If 登入人級別 = "00" Then
                    SQL2 = ""
                Else
                    If 在職 = True Then
                        SQL2 = " AND (CC63 = 0)"
                    Else
                        SQL2 = " AND (CC63 = 1)"
                    End If
                End If
                SQL1 = "SELECT    級別 FROM 使用者權限管理表 
                        WHERE   ((姓名 LIKE N'%" & SqlText(PA) & "%') OR (帳號 LIKE N'%" & SqlText(PA) & "%') OR (密碼 LIKE N'%" & SqlText(PA) & "%') OR 
                                 (部門 LIKE N'%" & SqlText(PA) & "%') OR (職稱 LIKE N'%" & SqlText(PA) & "%')) " & SQL2 & "
                        GROUP BY 級別  ORDER BY  級別"
            End If
            ' Runs the level-list query built on the BL True side.
            Call CmdSet_For_dr()
        End If
    End Sub
    Friend Sub SQL_年分清單()
        Call ConnOpen_管理SQL()
        ' Lists distinct years as the first four characters of 人事考勤明細表.日期, newest first. ORDER BY
        ' 日期 resolves to the output alias, which is that four-character text, so the sort is
        ' textual and relies on four-digit years.
        SQL1 = "SELECT  LEFT(日期, 4) AS 日期  FROM  人事考勤明細表  GROUP BY   LEFT(日期, 4)  ORDER BY  日期 DESC"
        Call CmdSet_For_dr()
    End Sub
    Friend Sub SQL_人員薪資表_群組()
        Call ConnOpen_管理SQL()
        ' Lists the distinct department names in 人員資料表, sorted. NULL rows are skipped by IS NOT
        ' NULL, and empty strings by NOT LIKE ''.
        SQL1 = "SELECT 部門名稱 FROM 人員資料表 WHERE 部門名稱 IS NOT NULL AND 部門名稱 NOT LIKE '' GROUP BY 部門名稱 ORDER BY 部門名稱"
        Call CmdSet_For_dr()
    End Sub
    Friend Sub SQL_人員薪資表_修改()
        Call ConnOpen_管理SQL()
        ' Sets 部門名稱, 群組 and 薪資 from PA30, PA31 and PA32 on the accounts whose 帳號 matches PA33.
        ' Without wildcards in PA33 this is one exact account, while % or _ in it would update
        ' every account that matches. 薪資 is written as N-quoted text.
        SQL1 = "UPDATE 人員資料表 SET 部門名稱 = N'" & SqlText(PA30) & "', 群組 = N'" & SqlText(PA31) & "', 薪資 = N'" & SqlText(PA32) & "' WHERE 帳號 LIKE N'" & SqlText(PA33) & "'"
        Call CmdSet_For_dr()
    End Sub
    Friend Sub SQL_虛擬考勤明細表新增()
        Call ConnOpen_管理SQL()
        ' SQL2 must already hold one or more parenthesized rows of sixteen values, separated by
        ' commas, in the listed column order: account, the fourteen half-day columns, then the
        ' date. It is appended as given, so its text values must already be quoted.
        SQL1 = "INSERT INTO 虛擬考勤明細表 (帳號, 一上, 一下, 二上, 二下, 三上, 三下, 四上, 四下, 五上, 五下, 六上, 六下, 日上, 日下, 日期) VALUES " & SQL2
        Call CmdSet_For_dr()
    End Sub
    Friend Sub SQL_虛擬考勤明細表刪除()
        Call ConnOpen_管理SQL()
        ' Deletes the virtual attendance rows whose 日期 matches PA45. An empty PA45 matches only
        ' empty dates, while % matches every row.
        SQL1 = "DELETE 虛擬考勤明細表 WHERE 日期 LIKE '" & SqlText(PA45) & "'"
        Call CmdSet_For_dr()
    End Sub
    '==================================================================
    '------------------------------------------------------------------
    'DB2/INFO(彙總頁面)(工人薪資彙總報表)
    '------------------------------------------------------------------
    Friend Sub SQL_人員薪資表1_1()
        ' Uses the same mapping as SQL_人員薪資表1, except that an empty PA25 also falls into the first
        ' case. SQL3 then becomes SQL5 alone instead of keeping an earlier value.
        If PA25 = "-1" Or PA25 = "0" Or PA25 = "" Or 工人 = True Then
            SQL3 = SQL5 & ""
        ElseIf PA25 = "1" Then
            SQL3 = " AND 使用者權限管理表.部門 NOT LIKE '3%' " & SQL5
        ElseIf PA25 = "2" Then
            SQL3 = " AND 使用者權限管理表.部門 LIKE '3%' " & SQL5
        End If
        ' From here the method repeats SQL_人員薪資表1 branch for branch; only the PA25 check above
        ' differs.
        If BL = False Then
            Call ConnOpen()
            If 在職 = True Then
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    ' Active worker clause: CC63 = 0, department prefix 9, no 未啟用 names, plus the
                    ' PA14 and PA19 substrings and SQL3.
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 0) AND 使用者權限管理表.部門 LIKE N'9%' AND 使用者權限管理表.姓名 NOT LIKE '未啟用%' AND 
                                    使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 0) AND 使用者權限管理表.部門 NOT LIKE N'9%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' 
                                                       AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                End If
            Else
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 LIKE N'9%' AND 使用者權限管理表.姓名 NOT LIKE '未啟用%' AND 
                                    姓名 NOT LIKE 'TEST%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    ' Like the original, the inactive administrative clause on the BL False side
                    ' has no PA19 filter.
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 NOT LIKE N'9%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'" & SQL3
                End If
            End If
            ' Builds the full-list statement with the same column order and ORDER BY SQL4 as
            ' SQL_人員薪資表1.
            SQL1 = "SELECT       [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 AS [" & 表頭(25) & "],使用者權限管理表.姓名 AS [" & 表頭(0) & "], 使用者權限管理表.部門 AS [" & 表頭(19) & "], 
                                  使用者權限管理表.ID卡號, [MIVETRO-PGS-MSN].dbo.人員資料表.員工代碼 AS [STT], [MIVETRO-PGS-MSN].dbo.人員資料表.員工崗位 AS [" & 表頭(24) & "],  
                                 [MIVETRO-PGS-MSN].dbo.人員資料表.入職日 AS [" & 表頭(22) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(1) & "], 使用者權限管理表.級別 AS [" & 表頭(20) & "], 使用者權限管理表.級別 AS [" & 表頭(21) & "], 
                                 [MIVETRO-PGS-MSN].dbo.人員資料表.群組 AS [" & 表頭(30) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資狀態 AS [" & 表頭(26) & "], 
                                 [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(27) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(28) & "], 
                                 [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [總數], 使用者權限管理表.級別 AS [" & 表頭(64) & "], 使用者權限管理表.級別 AS [" & 表頭(31) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(32) & "], 使用者權限管理表.級別 AS [" & 表頭(33) & "], 使用者權限管理表.級別 AS [" & 表頭(34) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(35) & "], 使用者權限管理表.級別 AS [" & 表頭(36) & "], 使用者權限管理表.級別 AS [" & 表頭(37) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(38) & "], 使用者權限管理表.級別 AS [" & 表頭(39) & "], 使用者權限管理表.級別 AS [" & 表頭(40) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(41) & "], 使用者權限管理表.級別 AS [" & 表頭(42) & "], 使用者權限管理表.級別 AS [" & 表頭(43) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(58) & "], 使用者權限管理表.級別 AS [" & 表頭(59) & "], 使用者權限管理表.級別 AS [" & 表頭(60) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(61) & "], 使用者權限管理表.級別 AS [" & 表頭(62) & "], 使用者權限管理表.級別 AS [" & 表頭(63) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(44) & "], 使用者權限管理表.級別 AS [" & 表頭(45) & "], 使用者權限管理表.級別 AS [" & 表頭(46) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(47) & "], 使用者權限管理表.級別 AS [" & 表頭(48) & "], 使用者權限管理表.級別 AS [" & 表頭(49) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(50) & "], 使用者權限管理表.級別 AS [" & 表頭(51) & "], 使用者權限管理表.級別 AS [" & 表頭(52) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(53) & "], 使用者權限管理表.級別 AS [" & 表頭(54) & "], 使用者權限管理表.級別 AS [" & 表頭(55) & "], 
                                  使用者權限管理表.級別 AS [" & 表頭(56) & "], 使用者權限管理表.級別 AS [" & 表頭(57) & "], HX空白圖片.圖片 AS [Save.], 使用者權限管理表.帳號
                    FROM          使用者權限管理表 LEFT OUTER JOIN
                                  HX空白圖片 ON 使用者權限管理表.姓名 = HX空白圖片.選擇 LEFT OUTER JOIN
                                 [MIVETRO-PGS-MSN].dbo.人員資料表 ON 使用者權限管理表.帳號 = [MIVETRO-PGS-MSN].dbo.人員資料表.帳號 " & SQL2 & "
                    ORDER BY     " & SQL4
            Call CmdSet_For_DGV()
        Else
            ' BL True side: SQL2 starts with AND and follows the fixed 級別 05 to 09 condition.
            Call ConnOpen()
            If 在職 = True Then
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    SQL2 = " AND (使用者權限管理表.CC63 = 0) AND (使用者權限管理表.部門 LIKE '9%') AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'
                                AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    SQL2 = " AND (使用者權限管理表.CC63 = 0) AND (使用者權限管理表.部門 NOT LIKE '9%') AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'
                                                AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                End If
            Else
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    SQL2 = " AND (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 LIKE N'9%' AND 使用者權限管理表.姓名 NOT LIKE '未啟用%' AND 
                                  使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    SQL2 = " AND (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 NOT LIKE N'9%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'
                                                AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                End If
            End If
            ' Fixed WHERE on 級別 05 to 09, followed by SQL2 and the SQL4 ordering, as in
            ' SQL_人員薪資表1.
            SQL1 = "SELECT     [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 AS [" & 表頭(25) & "], 使用者權限管理表.姓名 AS [" & 表頭(0) & "], 使用者權限管理表.部門 AS [" & 表頭(19) & "], 
                                使用者權限管理表.ID卡號, [MIVETRO-PGS-MSN].dbo.人員資料表.員工代碼 AS [STT], [MIVETRO-PGS-MSN].dbo.人員資料表.員工崗位 AS [" & 表頭(24) & "], 
                               [MIVETRO-PGS-MSN].dbo.人員資料表.入職日 AS [" & 表頭(22) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(1) & "], 使用者權限管理表.級別 AS [" & 表頭(20) & "], 使用者權限管理表.級別 AS [" & 表頭(21) & "], 
                               [MIVETRO-PGS-MSN].dbo.人員資料表.群組 AS [" & 表頭(30) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資狀態 AS [" & 表頭(26) & "], 
                               [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(27) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(28) & "], 
                               [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [總數], 使用者權限管理表.級別 AS [" & 表頭(64) & "], 使用者權限管理表.級別 AS [" & 表頭(31) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(32) & "], 使用者權限管理表.級別 AS [" & 表頭(33) & "], 使用者權限管理表.級別 AS [" & 表頭(34) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(35) & "], 使用者權限管理表.級別 AS [" & 表頭(36) & "], 使用者權限管理表.級別 AS [" & 表頭(37) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(38) & "], 使用者權限管理表.級別 AS [" & 表頭(39) & "], 使用者權限管理表.級別 AS [" & 表頭(40) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(41) & "], 使用者權限管理表.級別 AS [" & 表頭(42) & "], 使用者權限管理表.級別 AS [" & 表頭(43) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(58) & "], 使用者權限管理表.級別 AS [" & 表頭(59) & "], 使用者權限管理表.級別 AS [" & 表頭(60) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(61) & "], 使用者權限管理表.級別 AS [" & 表頭(62) & "], 使用者權限管理表.級別 AS [" & 表頭(63) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(44) & "], 使用者權限管理表.級別 AS [" & 表頭(45) & "], 使用者權限管理表.級別 AS [" & 表頭(46) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(47) & "], 使用者權限管理表.級別 AS [" & 表頭(48) & "], 使用者權限管理表.級別 AS [" & 表頭(49) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(50) & "], 使用者權限管理表.級別 AS [" & 表頭(51) & "], 使用者權限管理表.級別 AS [" & 表頭(52) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(53) & "], 使用者權限管理表.級別 AS [" & 表頭(54) & "], 使用者權限管理表.級別 AS [" & 表頭(55) & "], 
                                使用者權限管理表.級別 AS [" & 表頭(56) & "], 使用者權限管理表.級別 AS [" & 表頭(57) & "], HX空白圖片.圖片 AS [Save.], 使用者權限管理表.帳號
                    FROM        使用者權限管理表 LEFT OUTER JOIN
                                HX空白圖片 ON 使用者權限管理表.姓名 = HX空白圖片.選擇 LEFT OUTER JOIN
                                [MIVETRO-PGS-MSN].dbo.人員資料表 ON 使用者權限管理表.帳號 = [MIVETRO-PGS-MSN].dbo.人員資料表.帳號
                    WHERE      (使用者權限管理表.級別 LIKE '05' OR 使用者權限管理表.級別 LIKE '06' OR 使用者權限管理表.級別 LIKE '07' OR 使用者權限管理表.級別 LIKE '08' OR 
                                使用者權限管理表.級別 LIKE '09') " & SQL2 & " 
                    ORDER BY     " & SQL4
            Call CmdSet_For_DGV()
        End If
    End Sub
    Friend Sub SQL_人員薪資表2_1()
        ' Single-row companion of SQL_人員薪資表1_1 that works like SQL_人員薪資表2. Here an empty PA25
        ' matches no branch, so its PA25 handling differs from SQL_人員薪資表1_1.
        If PA25 = "-1" Or PA25 = "0" Or 工人 = True Then
            SQL3 = SQL5 & ""
        ElseIf PA25 = "1" Then
            SQL3 = " AND 使用者權限管理表.部門 NOT LIKE '3%' " & SQL5
        ElseIf PA25 = "2" Then
            SQL3 = " AND 使用者權限管理表.部門 LIKE '3%' " & SQL5
        End If
        If BL = False Then
            Call ConnOpen()
            If 在職 = True Then
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 0) AND 使用者權限管理表.部門 LIKE N'9%' AND 使用者權限管理表.姓名 NOT LIKE '未啟用%' AND 
                                    使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 0) AND 使用者權限管理表.部門 NOT LIKE N'9%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' 
                                                       AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                End If
            Else
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 LIKE N'9%' AND 使用者權限管理表.姓名 NOT LIKE '未啟用%' AND 
                                    姓名 NOT LIKE 'TEST%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    SQL2 = " WHERE (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 NOT LIKE N'9%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'" & SQL3
                End If
            End If
            ' TOP(1) over the same filters and columns; the row chosen depends on SQL4.
            SQL1 = "SELECT  TOP(1) [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 AS [" & 表頭(25) & "],使用者權限管理表.姓名 AS [" & 表頭(0) & "], 使用者權限管理表.部門 AS [" & 表頭(19) & "], 
                                    使用者權限管理表.ID卡號, [MIVETRO-PGS-MSN].dbo.人員資料表.員工代碼 AS [STT], [MIVETRO-PGS-MSN].dbo.人員資料表.員工崗位 AS [" & 表頭(24) & "],  
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.入職日 AS [" & 表頭(22) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(1) & "], 使用者權限管理表.級別 AS [" & 表頭(20) & "], 使用者權限管理表.級別 AS [" & 表頭(21) & "], 
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.群組 AS [" & 表頭(30) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資狀態 AS [" & 表頭(26) & "], 
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(27) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(28) & "], 
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [總數], 使用者權限管理表.級別 AS [" & 表頭(64) & "], 使用者權限管理表.級別 AS [" & 表頭(31) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(32) & "], 使用者權限管理表.級別 AS [" & 表頭(33) & "], 使用者權限管理表.級別 AS [" & 表頭(34) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(35) & "], 使用者權限管理表.級別 AS [" & 表頭(36) & "], 使用者權限管理表.級別 AS [" & 表頭(37) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(38) & "], 使用者權限管理表.級別 AS [" & 表頭(39) & "], 使用者權限管理表.級別 AS [" & 表頭(40) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(41) & "], 使用者權限管理表.級別 AS [" & 表頭(42) & "], 使用者權限管理表.級別 AS [" & 表頭(43) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(58) & "], 使用者權限管理表.級別 AS [" & 表頭(59) & "], 使用者權限管理表.級別 AS [" & 表頭(60) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(61) & "], 使用者權限管理表.級別 AS [" & 表頭(62) & "], 使用者權限管理表.級別 AS [" & 表頭(63) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(44) & "], 使用者權限管理表.級別 AS [" & 表頭(45) & "], 使用者權限管理表.級別 AS [" & 表頭(46) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(47) & "], 使用者權限管理表.級別 AS [" & 表頭(48) & "], 使用者權限管理表.級別 AS [" & 表頭(49) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(50) & "], 使用者權限管理表.級別 AS [" & 表頭(51) & "], 使用者權限管理表.級別 AS [" & 表頭(52) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(53) & "], 使用者權限管理表.級別 AS [" & 表頭(54) & "], 使用者權限管理表.級別 AS [" & 表頭(55) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(56) & "], 使用者權限管理表.級別 AS [" & 表頭(57) & "], HX空白圖片.圖片 AS [Save.], 使用者權限管理表.帳號
                    FROM            使用者權限管理表 LEFT OUTER JOIN
                                    HX空白圖片 ON 使用者權限管理表.姓名 = HX空白圖片.選擇 LEFT OUTER JOIN
                                   [MIVETRO-PGS-MSN].dbo.人員資料表 ON 使用者權限管理表.帳號 = [MIVETRO-PGS-MSN].dbo.人員資料表.帳號 " & SQL2 & "
                    ORDER BY       " & SQL4
            Call CmdSet_For_DGV()
        Else
            Call ConnOpen()
            If 在職 = True Then
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    SQL2 = " AND (使用者權限管理表.CC63 = 0) AND (使用者權限管理表.部門 LIKE '9%') AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'
                                AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    SQL2 = " AND (使用者權限管理表.CC63 = 0) AND (使用者權限管理表.部門 NOT LIKE '9%') AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'
                                                AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                End If
            Else
                '==================================================================
                '------------------------------[工人]------------------------------
                If 工人 = True Then
                    SQL2 = " AND (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 LIKE N'9%' AND 使用者權限管理表.姓名 NOT LIKE '未啟用%' AND 
                                  使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%' AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                    '==================================================================
                    '------------------------------[行政]------------------------------
                Else
                    SQL2 = " AND (使用者權限管理表.CC63 = 1) AND 使用者權限管理表.部門 NOT LIKE N'9%' AND 使用者權限管理表.級別 LIKE N'%" & SqlText(PA14) & "%'
                                                AND [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 LIKE '%" & SqlText(PA19) & "%'" & SQL3
                End If
            End If
            ' Applies TOP(1) to the BL True statement, with the fixed 級別 condition, SQL2 and the
            ' SQL4 ordering.
            SQL1 = "SELECT  TOP(1) [MIVETRO-PGS-MSN].dbo.人員資料表.部門名稱 AS [" & 表頭(25) & "], 使用者權限管理表.姓名 AS [" & 表頭(0) & "], 使用者權限管理表.部門 AS [" & 表頭(19) & "], 
                                    使用者權限管理表.ID卡號, [MIVETRO-PGS-MSN].dbo.人員資料表.員工代碼 AS [STT], [MIVETRO-PGS-MSN].dbo.人員資料表.員工崗位 AS [" & 表頭(24) & "], 
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.入職日 AS [" & 表頭(22) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(1) & "], 使用者權限管理表.級別 AS [" & 表頭(20) & "], 使用者權限管理表.級別 AS [" & 表頭(21) & "], 
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.群組 AS [" & 表頭(30) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資狀態 AS [" & 表頭(26) & "], 
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(27) & "], [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [" & 表頭(28) & "], 
                                   [MIVETRO-PGS-MSN].dbo.人員資料表.薪資 AS [總數], 使用者權限管理表.級別 AS [" & 表頭(64) & "], 使用者權限管理表.級別 AS [" & 表頭(31) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(32) & "], 使用者權限管理表.級別 AS [" & 表頭(33) & "], 使用者權限管理表.級別 AS [" & 表頭(34) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(35) & "], 使用者權限管理表.級別 AS [" & 表頭(36) & "], 使用者權限管理表.級別 AS [" & 表頭(37) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(38) & "], 使用者權限管理表.級別 AS [" & 表頭(39) & "], 使用者權限管理表.級別 AS [" & 表頭(40) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(41) & "], 使用者權限管理表.級別 AS [" & 表頭(42) & "], 使用者權限管理表.級別 AS [" & 表頭(43) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(58) & "], 使用者權限管理表.級別 AS [" & 表頭(59) & "], 使用者權限管理表.級別 AS [" & 表頭(60) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(61) & "], 使用者權限管理表.級別 AS [" & 表頭(62) & "], 使用者權限管理表.級別 AS [" & 表頭(63) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(44) & "], 使用者權限管理表.級別 AS [" & 表頭(45) & "], 使用者權限管理表.級別 AS [" & 表頭(46) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(47) & "], 使用者權限管理表.級別 AS [" & 表頭(48) & "], 使用者權限管理表.級別 AS [" & 表頭(49) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(50) & "], 使用者權限管理表.級別 AS [" & 表頭(51) & "], 使用者權限管理表.級別 AS [" & 表頭(52) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(53) & "], 使用者權限管理表.級別 AS [" & 表頭(54) & "], 使用者權限管理表.級別 AS [" & 表頭(55) & "], 
                                    使用者權限管理表.級別 AS [" & 表頭(56) & "], 使用者權限管理表.級別 AS [" & 表頭(57) & "], HX空白圖片.圖片 AS [Save.], 使用者權限管理表.帳號
                    FROM            使用者權限管理表 LEFT OUTER JOIN
                                    HX空白圖片 ON 使用者權限管理表.姓名 = HX空白圖片.選擇 LEFT OUTER JOIN
                                    [MIVETRO-PGS-MSN].dbo.人員資料表 ON 使用者權限管理表.帳號 = [MIVETRO-PGS-MSN].dbo.人員資料表.帳號
                    WHERE          (使用者權限管理表.級別 LIKE '05' OR 使用者權限管理表.級別 LIKE '06' OR 使用者權限管理表.級別 LIKE '07' OR 使用者權限管理表.級別 LIKE '08' OR 
                                    使用者權限管理表.級別 LIKE '09') " & SQL2 & " 
                    ORDER BY        " & SQL4
            Call CmdSet_For_DGV()
        End If
    End Sub
    '==================================================================
    'DBITEMS(工作狀態匯總表)
    '==================================================================
    Friend Sub SQL_請購單申請未核准單數()
        Call ConnOpen()
        ' Lists requisitions whose 核准人 is the empty string and whose applicant is an active
        ' account (CC63 = 0). The subquery takes cross-department rows with 授權 = 1 for one fixed
        ' name, and the join on 職稱 keeps only applicants whose title appears there. Every join is
        ' inner, so a requisition with no matching applicant, title or contract is left out, and a
        ' NULL 核准人 fails LIKE N''. Several subquery rows with one 職稱 would repeat a requisition.
        ' The highest numbers come first.
        SQL1 = "SELECT      請購單控制表.請購單號 AS [NO.], 請購單控制表.需求日期 AS [需求 / Need], 請購單控制表.合約號, 
                            合約控制表.工程名稱_中, 合約控制表.工程名稱_英
                FROM        請購單控制表 INNER JOIN 使用者權限管理表 ON 請購單控制表.申請人 = 使用者權限管理表.姓名 INNER JOIN
                           (SELECT  姓名, 帳號, 職稱, 時效, 授權  FROM  系統跨部門權限表  WHERE  (姓名 LIKE N'王大明') AND (授權 = 1)) AS QQQ ON 
                            使用者權限管理表.職稱 = QQQ.職稱 INNER JOIN 合約控制表 ON 請購單控制表.合約號 = 合約控制表.合約編號
                WHERE      (請購單控制表.核准人 LIKE N'') AND 使用者權限管理表.CC63 = 0
                ORDER BY    [NO.] DESC"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_採購單單數()
        Call ConnOpen()
        ' Lists approved requisitions that still have lines to buy. 核准人 must be non-empty and not
        ' start with 作廢, 已採購 must be NULL or 0, and 物料資訊控制表.規格庫編號 must be non-NULL. The nested
        ' RIGHT OUTER JOIN keeps every detail line, but the WHERE tests on 請購單控制表 and 物料資訊控制表 drop
        ' lines with no match there. The other outer-joined tables do not filter rows. GROUP BY
        ' collapses the detail and lookup rows to one row per requisition.
        SQL1 = "SELECT      請購單明細表.請購單號 AS [NO.], 請購單控制表.核准日期 AS [核准 / Approved], 請購單控制表.合約號, 
                            合約控制表.工程名稱_中, 合約控制表.工程名稱_英
                FROM        合約控制表 INNER JOIN 請購單控制表 ON 合約控制表.合約編號 = 請購單控制表.合約號 RIGHT OUTER JOIN
                            請購單明細表 LEFT OUTER JOIN 採購單明細表 ON 請購單明細表.項次 = 採購單明細表.項次 AND 
                            請購單明細表.請購單號 = 採購單明細表.請購單號 LEFT OUTER JOIN 物料圖庫 ON 請購單明細表.群組原則 = 物料圖庫.料號原則 ON 
                            請購單控制表.請購單號 = 請購單明細表.請購單號 LEFT OUTER JOIN
                            物料編碼庫 ON 請購單明細表.群組原則 = 物料編碼庫.料號原則 LEFT OUTER JOIN
                            倉儲分區控制表 ON 請購單明細表.用途 = 倉儲分區控制表.倉名編號 LEFT OUTER JOIN
                            物料規格表 ON 請購單明細表.料號 = 物料規格表.料號 LEFT OUTER JOIN
                            物料資訊控制表 ON 請購單明細表.群組原則 = 物料資訊控制表.料號原則
                WHERE      (請購單控制表.核准人 NOT LIKE N'') AND (請購單控制表.核准人 NOT LIKE N'作廢%') AND (請購單明細表.已採購 IS NULL OR
                            請購單明細表.已採購 = 0) AND (物料資訊控制表.規格庫編號 IS NOT NULL)
                GROUP BY    請購單明細表.請購單號, 請購單控制表.核准日期, 請購單控制表.合約號, 合約控制表.工程名稱_中, 合約控制表.工程名稱_英
                ORDER BY    [NO.]"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_採購核准11()
        Call ConnOpen()
        ' Lists purchase orders whose 核准 is empty, whose supplier code is non-empty, and whose
        ' 一級核准 is empty or NULL. The inner join to 供應商資料表 drops orders whose supplier code has no
        ' match.
        SQL1 = "SELECT      採購單控制表.採購單號 AS [NO.], 採購單控制表.需求日期 AS [需求 / Need], 供應商資料表.公司名
                FROM        採購單控制表 INNER JOIN
                            供應商資料表 ON 採購單控制表.供應商編號 = 供應商資料表.供應商編碼
                WHERE      (採購單控制表.核准 LIKE N'') AND (採購單控制表.供應商編號 NOT LIKE N'') AND (採購單控制表.一級核准 LIKE N'' OR
                            採購單控制表.一級核准 IS NULL)
                ORDER BY    [NO.] DESC"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_採購核准12()
        Call ConnOpen()
        ' Lists orders whose 核准 is empty and that already carry a non-empty 一級核准. A NULL fails NOT
        ' LIKE N'', so this list and SQL_採購核准11 never share an order.
        SQL1 = "SELECT      採購單控制表.採購單號 AS [NO.], 採購單控制表.需求日期 AS [需求 / Need], 供應商資料表.公司名
                FROM        採購單控制表 INNER JOIN
                            供應商資料表 ON 採購單控制表.供應商編號 = 供應商資料表.供應商編碼
                WHERE      (採購單控制表.核准 LIKE N'') AND (採購單控制表.一級核准 NOT LIKE N'')
                ORDER BY    [NO.] DESC"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_合約未請款1()
        Call ConnOpen()
        ' Lists contracts that are active (合約停止 0 or NULL), released (報價放行 = 1) and not voided (作廢
        ' = 0), with a nonzero 第一期比例 and a 預付款 that is nonzero or NULL. A NULL 第一期比例 or 作廢 fails
        ' its comparison, so those contracts are left out.
        SQL1 = "SELECT  合約編號, 工程主管, 工程名稱_中, 工程名稱_英  FROM  合約控制表  
                WHERE  (合約停止 = 0 OR 合約停止 IS NULL) AND (報價放行 = 1) AND (作廢 = 0) AND (第一期比例 <> 0) AND (預付款 <> 0 OR 預付款 IS NULL)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_合約未請款2()
        Call ConnOpen()
        ' Uses the same filter as stage one, pairing 第二期比例 with 到貨款.
        SQL1 = "SELECT  合約編號, 工程主管, 工程名稱_中, 工程名稱_英  FROM  合約控制表  
                WHERE  (合約停止 = 0 OR 合約停止 IS NULL) AND (報價放行 = 1) AND (作廢 = 0) AND (第二期比例 <> 0) AND (到貨款 <> 0 OR 到貨款 IS NULL)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_合約未請款3()
        Call ConnOpen()
        ' Uses the same filter, pairing 第三期比例 with 施工款.
        SQL1 = "SELECT  合約編號, 工程主管, 工程名稱_中, 工程名稱_英  FROM  合約控制表  
                WHERE  (合約停止 = 0 OR 合約停止 IS NULL) AND (報價放行 = 1) AND (作廢 = 0) AND (第三期比例 <> 0) AND (施工款 <> 0 OR 施工款 IS NULL)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_合約未請款4()
        Call ConnOpen()
        ' Uses the same filter, pairing 第四期比例 with 驗收款.
        SQL1 = "SELECT  合約編號, 工程主管, 工程名稱_中, 工程名稱_英  FROM  合約控制表  
                WHERE  (合約停止 = 0 OR 合約停止 IS NULL) AND (報價放行 = 1) AND (作廢 = 0) AND (第四期比例 <> 0) AND (驗收款 <> 0 OR 驗收款 IS NULL)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_合約未請款5()
        Call ConnOpen()
        ' Uses the same filter, pairing 第五期比例 with 保留款.
        SQL1 = "SELECT  合約編號, 工程主管, 工程名稱_中, 工程名稱_英  FROM  合約控制表  
                WHERE  (合約停止 = 0 OR 合約停止 IS NULL) AND (報價放行 = 1) AND (作廢 = 0) AND (第五期比例 <> 0) AND (保留款 <> 0 OR 保留款 IS NULL)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_合約未驗收()
        Call ConnOpen()
        ' Lists active, released, non-voided contracts whose 驗收結果 is 0 or NULL.
        SQL1 = "SELECT  合約編號, 工程主管, 工程名稱_中, 工程名稱_英  FROM  合約控制表 
                WHERE  (作廢 = 0) AND (報價放行 = 1) AND (合約停止 = 0 OR 合約停止 IS NULL) AND (驗收結果 = 0 OR 驗收結果 IS NULL)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_合約未指定主管()
        Call ConnOpen()
        ' Lists active, released, non-voided contracts whose 工程主管 is the empty string or NULL.
        SQL1 = "SELECT 合約編號, 工程主管, 工程名稱_中, 工程名稱_英 FROM 合約控制表 
                WHERE (作廢 = 0) AND (報價放行 = 1) AND (合約停止 = 0 OR 合約停止 IS NULL) AND (工程主管 LIKE '' OR 工程主管 IS NULL)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_合約保固未簽()
        Call ConnOpen()
        ' Lists contracts with 驗收結果 exactly 1 whose 保固簽回 is 0 or NULL. A NULL 驗收結果 excludes the
        ' contract here.
        SQL1 = "SELECT 合約編號, 工程主管, 工程名稱_中, 工程名稱_英 FROM 合約控制表  
                WHERE (作廢 = 0) AND (合約停止 = 0 OR 合約停止 IS NULL) AND (報價放行 = 1) AND (驗收結果 = 1) AND (保固簽回 = 0 OR 保固簽回 IS NULL)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_合約驗收單未簽回()
        Call ConnOpen()
        ' Applies the same base filter and keeps contracts whose 驗收簽回 is 0 or NULL, whatever their
        ' 驗收結果.
        SQL1 = "SELECT 合約編號, 工程主管, 工程名稱_中, 工程名稱_英 FROM 合約控制表  
                WHERE (作廢 = 0) AND (合約停止 = 0 OR 合約停止 IS NULL) AND (報價放行 = 1) AND (驗收簽回 = 0 OR 驗收簽回 IS NULL)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_合約未簽回()
        Call ConnOpen()
        ' Applies the same base filter and keeps contracts whose 合約簽回 is 0 or NULL.
        SQL1 = "SELECT 合約編號, 工程主管, 工程名稱_中, 工程名稱_英 FROM 合約控制表  
                WHERE (作廢 = 0) AND (合約停止 = 0 OR 合約停止 IS NULL) AND (報價放行 = 1) AND (合約簽回 = 0 OR 合約簽回 IS NULL)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_報價未簽回()
        Call ConnOpen()
        ' Applies the same base filter and keeps contracts whose 報價簽回 is 0 or NULL.
        SQL1 = "SELECT 合約編號, 工程主管, 工程名稱_中, 工程名稱_英 FROM 合約控制表 
                WHERE (作廢 = 0) AND (合約停止 = 0 OR 合約停止 IS NULL) AND (報價放行 = 1) AND (報價簽回 = 0 OR 報價簽回 IS NULL)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_報價未完成()
        Call ConnOpen()
        ' Lists non-voided contracts with 合約停止 = 1. Unlike the other contract lists it keeps
        ' stopped contracts and does not check 報價放行.
        SQL1 = "SELECT 合約編號, 工程主管, 工程名稱_中, 工程名稱_英 FROM 合約控制表 WHERE (作廢 = 0) AND (合約停止 = 1)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_合約未設利潤()
        Call ConnOpen()
        ' Has no 報價放行 condition, so it lists any non-voided, non-stopped contract whose 利潤比1 is 0
        ' or NULL, released or not.
        SQL1 = "SELECT  合約編號, 工程主管, 工程名稱_中, 工程名稱_英  FROM  合約控制表  WHERE  (作廢 = 0) AND (利潤比1 = 0 OR 利潤比1 IS NULL) AND (合約停止 = 0 OR 合約停止 IS NULL)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_合約未放行()
        Call ConnOpen()
        ' Lists non-voided, non-stopped contracts whose 報價放行 is 0 or NULL, which is the complement
        ' of the released set used by the other lists.
        SQL1 = "SELECT  合約編號, 工程主管, 工程名稱_中, 工程名稱_英  FROM  合約控制表  WHERE  (作廢 = 0) AND (報價放行 = 0 OR 報價放行 IS NULL) AND (合約停止 = 0 OR 合約停止 IS NULL)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_工程進度表未開()
        Call ConnOpen()
        ' The subquery, read from tables in another database on the same server, pairs each
        ' contract number in the progress table with each 項目負責 in the responsibility table for
        ' that contract. The WHERE tests on 合約控制表 columns drop the rows that come only from the
        ' subquery, so the FULL OUTER JOIN acts as a left join. QQ.項目負責 IS NULL keeps contracts
        ' with no pair or with a NULL 項目負責. Here 合約停止 = 0 excludes NULL, unlike the other contract
        ' lists.
        SQL1 = "SELECT  合約控制表.合約編號, 合約控制表.工程主管, 合約控制表.工程名稱_中, 合約控制表.工程名稱_英
                FROM    合約控制表 FULL OUTER JOIN
                       (SELECT   [PROJECT-SYS].dbo.工程進度表.合約編號, [PROJECT-SYS].dbo.工程責任表.項目負責
                        FROM     [PROJECT-SYS].dbo.工程進度表 INNER JOIN [PROJECT-SYS].dbo.工程責任表 ON 
                                 [PROJECT-SYS].dbo.工程進度表.合約編號 = [PROJECT-SYS].dbo.工程責任表.合約編號
                        GROUP BY [PROJECT-SYS].dbo.工程進度表.合約編號, [PROJECT-SYS].dbo.工程責任表.項目負責) AS QQ ON 
                        合約控制表.合約編號 = QQ.合約編號
                WHERE  (合約控制表.作廢 = 0) AND (合約控制表.合約停止 = 0) AND (合約控制表.驗收結果 = 0 OR 合約控制表.驗收結果 IS NULL) AND (QQ.項目負責 IS NULL)"
        Call CmdSet_For_DGV()
    End Sub
    Friend Sub SQL_工作狀態匯總表_刪除()
        Call ConnOpen_管理SQL()
        ' A DELETE with no WHERE clause removes every row in 工作狀態匯總表.
        SQL1 = "DELETE  工作狀態匯總表 "
        Call CmdSet_For_dr()
        ' Repeats the open, set and run steps for the _T connection, so both copies of the table
        ' are emptied in turn.
        Call ConnOpen_管理SQL_T()
        SQL1 = "DELETE  工作狀態匯總表 "
        Call CmdSet_For_dr()
    End Sub
    Friend Sub SQL_工作狀態匯總表_寫入()
        Call ConnOpen_管理SQL()
        ' SQL2 must hold comma-separated (表, 數量) rows with their values already quoted. The same
        ' text goes to both connections, so both tables receive identical rows. Rows are appended
        ' to what the tables already hold, which SQL_工作狀態匯總表_刪除 clears.
        SQL1 = "INSERT INTO 工作狀態匯總表 (表, 數量) VALUES " & SQL2
        Call CmdSet_For_dr()
        ' Opens the _T connection and sets SQL1 again before the second insert, because each
        ' statement is run right after its own connection is opened.
        Call ConnOpen_管理SQL_T()
        SQL1 = "INSERT INTO 工作狀態匯總表 (表, 數量) VALUES " & SQL2
        Call CmdSet_For_dr()
    End Sub
End Module
