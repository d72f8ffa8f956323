''' <summary>
''' The start: takes the live and the test server's addresses from the settings, builds the
''' connection strings that the SQL helpers open, loads the language texts, checks the live server,
''' then opens the two weekly salary summaries in turn, each of which computes, saves and closes
''' itself, and last rewrites the work-status summary.
''' </summary>
Module 啟動

    Sub Main()
        Application.EnableVisualStyles()
        登入人IP1 = My.Settings.登入人IP1
        登入人IP2 = My.Settings.登入人IP2
        SQL_連線字串_正式()
        SQL_連線字串_正式_管理SQL()
        SQL_連線字串_測試_管理SQL()
        ' One text a line: key, a tab, then the text, e.g. "H611-111-CH<Tab>上一週".
        For Each 行 As String In IO.File.ReadAllLines(IO.Path.Combine(Application.StartupPath, "系統語言字典.txt"))
            Dim 欄() As String = 行.Split(ControlChars.Tab)
            If 欄.Length = 2 Then 系統語言字典(欄(0)) = 欄(1)
        Next
        If ConnectTest3(登入人IP1, 10) = False Then Exit Sub
        人員薪資_實際.ShowDialog()
        人員薪資_沖帳.ShowDialog()
        工作狀態計算()
    End Sub

End Module
