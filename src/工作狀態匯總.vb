''' <summary>
''' The work-status summary that the start runs after the two salary forms: each pending-item query
''' of SQL_語法_1 is filled through da and its rows counted, then 工作狀態匯總表 is rewritten on the
''' live and the test server with one (表, 數量) row per query, 表 being the query's name less "SQL_".
''' </summary>
Module 工作狀態匯總

    Friend Sub 工作狀態計算()
        Dim 查詢 As New List(Of KeyValuePair(Of String, Action)) From {
            New KeyValuePair(Of String, Action)("請購單申請未核准單數", AddressOf SQL_請購單申請未核准單數),
            New KeyValuePair(Of String, Action)("採購單單數", AddressOf SQL_採購單單數),
            New KeyValuePair(Of String, Action)("採購核准11", AddressOf SQL_採購核准11),
            New KeyValuePair(Of String, Action)("採購核准12", AddressOf SQL_採購核准12),
            New KeyValuePair(Of String, Action)("合約未請款1", AddressOf SQL_合約未請款1),
            New KeyValuePair(Of String, Action)("合約未請款2", AddressOf SQL_合約未請款2),
            New KeyValuePair(Of String, Action)("合約未請款3", AddressOf SQL_合約未請款3),
            New KeyValuePair(Of String, Action)("合約未請款4", AddressOf SQL_合約未請款4),
            New KeyValuePair(Of String, Action)("合約未請款5", AddressOf SQL_合約未請款5),
            New KeyValuePair(Of String, Action)("合約未驗收", AddressOf SQL_合約未驗收),
            New KeyValuePair(Of String, Action)("合約未指定主管", AddressOf SQL_合約未指定主管),
            New KeyValuePair(Of String, Action)("合約保固未簽", AddressOf SQL_合約保固未簽),
            New KeyValuePair(Of String, Action)("合約驗收單未簽回", AddressOf SQL_合約驗收單未簽回),
            New KeyValuePair(Of String, Action)("合約未簽回", AddressOf SQL_合約未簽回),
            New KeyValuePair(Of String, Action)("報價未簽回", AddressOf SQL_報價未簽回),
            New KeyValuePair(Of String, Action)("報價未完成", AddressOf SQL_報價未完成),
            New KeyValuePair(Of String, Action)("合約未設利潤", AddressOf SQL_合約未設利潤),
            New KeyValuePair(Of String, Action)("合約未放行", AddressOf SQL_合約未放行),
            New KeyValuePair(Of String, Action)("工程進度表未開", AddressOf SQL_工程進度表未開)}
        Dim 清單 As String = ""
        For Each 項 In 查詢
            Dim ds As New DataSet
            項.Value.Invoke()
            da.Fill(ds)
            conn.Close()
            ' One (表, 數量) group per query, quotes doubled, joined with commas as 虛擬存檔_bt_Click
            ' builds its list.
            Dim K1 As String = "(N'" & Replace(項.Key, "'", "''") & "', N'" & ds.Tables(0).Rows.Count & "')"
            If 清單 = "" Then
                清單 = K1
            Else
                清單 = 清單 & "," & K1
            End If
        Next
        SQL_工作狀態匯總表_刪除()
        SQL2 = 清單
        SQL_工作狀態匯總表_寫入()
        conn.Close()
        工作狀態計算完成 = -1
    End Sub

End Module
