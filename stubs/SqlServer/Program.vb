' Stand-in for Microsoft SQL Server, which can't be had here. It speaks as much of the TDS protocol
' as the managed SqlClient of Mono uses (PRELOGIN answered "encryption not supported", a plain
' LOGIN7, then SQL batches) and hands each statement to SQLite, one SQLite file per catalog.
'
'   dotnet SqlServer.dll <port> <data folder> <schema folder> [data file ...]
'
' Each <catalog>.sql of the schema folder makes <data folder>/<catalog>.db the first time; the
' data files then run in order. The login's Initial Catalog is the one that bare table names mean,
' and [catalog].dbo.table reaches the others. The T-SQL that the program writes is turned into
' SQLite's: N'' literals, .dbo., TOP(n), DELETE without FROM, LEFT(x, n) and the nested joins whose
' ON clauses come after the inner join's.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Microsoft.Data.Sqlite

Module Program
    Private 資料夾 As String
    Private 目錄 As New List(Of String)

    Sub Main(args As String())
        Dim 埠 As Integer = CInt(args(0))
        資料夾 = Path.GetFullPath(args(1))
        Directory.CreateDirectory(資料夾)
        For Each 檔 In Directory.GetFiles(args(2), "*.sql").OrderBy(Function(f) f)
            Dim 名 = Path.GetFileNameWithoutExtension(檔)
            目錄.Add(名)
            Dim 庫 = Path.Combine(資料夾, 名 & ".db")
            If Not File.Exists(庫) Then
                Using 連 As New SqliteConnection("Data Source=" & 庫)
                    連.Open()
                    執行(連, File.ReadAllText(檔))
                End Using
            End If
        Next
        For i = 3 To args.Length - 1
            Using 連 = 開啟(目錄(0))
                執行(連, File.ReadAllText(args(i)))
            End Using
        Next
        Dim 聽 As New TcpListener(IPAddress.Loopback, 埠)
        聽.Start()
        Console.WriteLine("listening on 127.0.0.1," & 埠 & ", data in " & 資料夾)
        Do
            Dim 客 = 聽.AcceptTcpClient()
            Dim 線 As New Thread(Sub() 服務(客)) With {.IsBackground = True}
            線.Start()
        Loop
    End Sub

    Private Sub 執行(連 As SqliteConnection, sql As String)
        Using 令 = 連.CreateCommand()
            令.CommandText = 轉換(sql)
            令.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A connection whose bare table names mean the given catalog's tables.</summary>
    Private Function 開啟(預設 As String) As SqliteConnection
        Dim 連 As New SqliteConnection("Data Source=:memory:;Default Timeout=30")
        連.Open()
        For Each 名 In {預設}.Concat(目錄.Where(Function(n) n <> 預設))
            Using 令 = 連.CreateCommand()
                令.CommandText = "ATTACH DATABASE $f AS [" & 名 & "]"
                令.Parameters.AddWithValue("$f", Path.Combine(資料夾, 名 & ".db"))
                令.ExecuteNonQuery()
            End Using
        Next
        Return 連
    End Function

    '==================================================================
    ' TDS
    '==================================================================
    Private Sub 服務(客 As TcpClient)
        Dim 流 = 客.GetStream()
        Dim 連 As SqliteConnection = Nothing
        Dim 包長 As Integer = 4096
        Try
            Do
                Dim 型 As Byte
                Dim 內容 = 讀訊息(流, 型)
                If 內容 Is Nothing Then Exit Do
                Dim 回 As New MemoryStream
                Select Case 型
                    Case &H12 ' PRELOGIN: version, encryption not supported, instance, MARS off
                        寫(回, 0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF)
                        寫(回, 12, 0, 7, &HD0, 0, 0, 2, 0, 0)
                    ' Any login is accepted: the user name and password are never read. SQL Server
                    ' checks them and refuses a wrong pair.
                    Case &H10 ' LOGIN7
                        包長 = Math.Max(512, BitConverter.ToInt32(內容, 8))
                        Dim 庫 = 欄字(內容, 68)
                        ' An Initial Catalog that no schema file names falls back to the first
                        ' catalog. SQL Server would instead fail the login because it cannot open
                        ' the requested database.
                        If Not 目錄.Contains(庫) Then 庫 = 目錄(0)
                        連 = 開啟(庫)
                        Dim 程式 = Encoding.Unicode.GetBytes("SqlServerStandIn")
                        Dim 確認 As New MemoryStream
                        確認.WriteByte(1) : 寫(確認, &H74, 0, 0, 4) : 確認.WriteByte(CByte(程式.Length \ 2))
                        寫(確認, 程式) : 寫(確認, 12, 0, 7, &HD0)
                        回.WriteByte(&HAD) : 寫短(回, CInt(確認.Length)) : 確認.WriteTo(回)
                        環境(回, 1, 字元組(庫), 字元組(""))
                        環境(回, 7, New Byte() {5, 9, 4, &HD0, 0, &H34}, New Byte() {0})
                        環境(回, 4, 字元組(包長.ToString), 字元組("4096"))
                        完成(回, 0, 0)
                    Case &H1 ' SQL batch: ALL_HEADERS, then the text
                        Dim 首長 = BitConverter.ToInt32(內容, 0)
                        查詢(連, Encoding.Unicode.GetString(內容, 首長, 內容.Length - 首長), 回)
                    Case &H6 ' attention
                        完成(回, &H20, 0)
                    ' Any other message type, such as an RPC request that runs a parameterized
                    ' command, ends the connection without a reply. SQL Server would execute it.
                    Case Else
                        Exit Do
                End Select
                送出(流, 回.ToArray(), 包長)
            Loop
        Catch ex As IOException
        Finally
            連?.Dispose()
            客.Close()
        End Try
    End Sub

    Private Function 讀訊息(流 As Stream, ByRef 型 As Byte) As Byte()
        Dim 全 As New MemoryStream
        Dim 頭(7) As Byte
        Do
            If Not 讀滿(流, 頭, 8) Then Return Nothing
            型 = 頭(0)
            Dim 長 = 頭(2) * 256 + 頭(3) - 8
            Dim 段(長 - 1) As Byte
            If Not 讀滿(流, 段, 長) Then Return Nothing
            全.Write(段, 0, 長)
        Loop Until (頭(1) And 1) = 1
        Return 全.ToArray()
    End Function

    Private Function 讀滿(流 As Stream, 緩 As Byte(), 長 As Integer) As Boolean
        Dim 已 = 0
        While 已 < 長
            Dim n = 流.Read(緩, 已, 長 - 已)
            If n = 0 Then Return False
            已 += n
        End While
        Return True
    End Function

    Private Sub 送出(流 As Stream, 資料 As Byte(), 包長 As Integer)
        Dim 位 = 0
        Dim 號 As Byte = 1
        Do
            Dim 段 = Math.Min(包長 - 8, 資料.Length - 位)
            Dim 末 = 位 + 段 >= 資料.Length
            ' Every packet header carries the same session id, 52, on every connection. SQL Server
            ' gives each session its own id.
            Dim 頭 As Byte() = {4, If(末, 1, 0), CByte((段 + 8) >> 8), CByte((段 + 8) And 255), 0, 52, 號, 0}
            流.Write(頭, 0, 8)
            流.Write(資料, 位, 段)
            位 += 段
            號 = CByte((號 + 1) Mod 256)
            If 末 Then Exit Do
        Loop
        流.Flush()
    End Sub

    Private Function 欄字(內容 As Byte(), 位 As Integer) As String
        Dim 起 = BitConverter.ToUInt16(內容, 位)
        Dim 長 = BitConverter.ToUInt16(內容, 位 + 2)
        Return Encoding.Unicode.GetString(內容, 起, 長 * 2)
    End Function

    Private Function 字元組(s As String) As Byte()
        Return {CByte(s.Length)}.Concat(Encoding.Unicode.GetBytes(s)).ToArray()
    End Function

    Private Sub 寫短(回 As Stream, v As Integer)
        寫(回, BitConverter.GetBytes(CUShort(v)))
    End Sub

    Private Sub 寫(回 As Stream, ParamArray b As Byte())
        回.Write(b, 0, b.Length)
    End Sub

    Private Sub 環境(回 As Stream, 類 As Byte, 新 As Byte(), 舊 As Byte())
        回.WriteByte(&HE3)
        寫短(回, 1 + 新.Length + 舊.Length)
        回.WriteByte(類) : 寫(回, 新) : 寫(回, 舊)
    End Sub

    Private Sub 完成(回 As Stream, 狀態 As Integer, 筆數 As Long)
        回.WriteByte(&HFD) : 寫短(回, 狀態) : 寫短(回, &HC1) : 寫(回, BitConverter.GetBytes(筆數))
    End Sub

    Private Enum 型別
        文字 = &HE7
        整數 = &H26
        長整數 = &H126
        位元 = &H68
        浮點 = &H6D
        二進位 = &HA5
    End Enum

    Private Function 對應(宣告 As String, 值 As Object) As 型別
        Dim d = If(宣告, "").ToLowerInvariant()
        If d = "" Then
            If TypeOf 值 Is Long Then Return 型別.長整數
            If TypeOf 值 Is Double Then Return 型別.浮點
            If TypeOf 值 Is Byte() Then Return 型別.二進位
            Return 型別.文字
        End If
        ' Char, text and date columns are all described as NVARCHAR(4000). Dates therefore reach
        ' the client as strings rather than as SQL Server's datetime values.
        If d.Contains("char") OrElse d.Contains("text") OrElse d.Contains("date") Then Return 型別.文字
        If d.StartsWith("bigint") OrElse d = "integer" Then Return 型別.長整數
        If d.StartsWith("bit") Then Return 型別.位元
        If d.Contains("int") Then Return 型別.整數
        ' Decimal, numeric and money columns go out as 8-byte floats. SQL Server sends them as
        ' exact decimal or money values.
        If d.Contains("float") OrElse d.Contains("real") OrElse d.Contains("dec") OrElse d.Contains("numeric") OrElse d.Contains("money") Then Return 型別.浮點
        If d.Contains("image") OrElse d.Contains("binary") OrElse d.Contains("blob") Then Return 型別.二進位
        Return 型別.文字
    End Function

    Private Sub 查詢(連 As SqliteConnection, sql As String, 回 As MemoryStream)
        Try
            Using 令 = 連.CreateCommand()
                令.CommandText = 轉換(sql)
                Using 讀 = 令.ExecuteReader()
                    If 讀.FieldCount = 0 Then
                        完成(回, &H10, Math.Max(0, 讀.RecordsAffected))
                        Exit Sub
                    End If
                    Dim 列 As New List(Of Object())
                    Dim 宣告(讀.FieldCount - 1) As String
                    Dim 首 = True
                    While 讀.Read()
                        Dim 值(讀.FieldCount - 1) As Object
                        讀.GetValues(值)
                        列.Add(值)
                        If 首 Then
                            For i = 0 To 讀.FieldCount - 1
                                宣告(i) = 宣告型別(讀, i)
                            Next
                            首 = False
                        End If
                    End While
                    Dim 型(讀.FieldCount - 1) As 型別
                    回.WriteByte(&H81) : 寫短(回, 讀.FieldCount)
                    For i = 0 To 讀.FieldCount - 1
                        Dim 樣 = 列.Select(Function(r) r(i)).FirstOrDefault(Function(v) Not IsDBNull(v))
                        If 首 Then 宣告(i) = 宣告型別(讀, i)
                        型(i) = 對應(宣告(i), 樣)
                        寫(回, 0, 0, 0, 0, 1, 0, CByte(型(i) And 255))
                        Select Case 型(i)
                            Case 型別.文字 : 寫短(回, 8000) : 寫(回, 9, 4, &HD0, 0, &H34)
                            Case 型別.二進位 : 寫短(回, 8000)
                            Case 型別.整數 : 回.WriteByte(4)
                            Case 型別.長整數, 型別.浮點 : 回.WriteByte(8)
                            Case 型別.位元 : 回.WriteByte(1)
                        End Select
                        寫(回, 字元組(讀.GetName(i)))
                    Next
                    For Each r In 列
                        回.WriteByte(&HD1)
                        For i = 0 To r.Length - 1
                            寫值(回, 型(i), r(i))
                        Next
                    Next
                    完成(回, &H10, 列.Count)
                End Using
            End Using
        Catch ex As SqliteException
            回.SetLength(0)
            ' Every SQLite error is reported as error 50000, state 1, severity 16, with SQLite's
            ' own message. SQL Server raises its own error numbers and texts.
            Dim 訊 = ex.Message
            Dim 誤 As New MemoryStream
            寫(誤, BitConverter.GetBytes(50000)) : 寫(誤, 1, 16)
            寫短(誤, 訊.Length) : 寫(誤, Encoding.Unicode.GetBytes(訊))
            寫(誤, 字元組("SqlServerStandIn")) : 寫(誤, 0) : 寫(誤, BitConverter.GetBytes(1))
            回.WriteByte(&HAA) : 寫短(回, CInt(誤.Length)) : 誤.WriteTo(回)
            完成(回, 2, 0)
        End Try
    End Sub

    Private Function 宣告型別(讀 As SqliteDataReader, i As Integer) As String
        Try
            Dim d = 讀.GetDataTypeName(i)
            Return If(d = "INTEGER" OrElse d = "REAL" OrElse d = "TEXT" OrElse d = "BLOB", "", d)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Sub 寫值(回 As Stream, 型 As 型別, v As Object)
        Dim 無 = IsDBNull(v) OrElse v Is Nothing
        Select Case 型
            Case 型別.文字
                If 無 Then 寫短(回, &HFFFF) : Return
                Dim s = If(TypeOf v Is Byte(), Encoding.UTF8.GetString(DirectCast(v, Byte())), Convert.ToString(v, Globalization.CultureInfo.InvariantCulture))
                ' Text longer than 4000 characters is cut short. SQL Server returns an
                ' nvarchar(max) or text value whole.
                If s.Length > 4000 Then s = s.Substring(0, 4000)
                寫短(回, s.Length * 2) : 寫(回, Encoding.Unicode.GetBytes(s))
            Case 型別.二進位
                If 無 Then 寫短(回, &HFFFF) : Return
                Dim b = If(TypeOf v Is Byte(), DirectCast(v, Byte()), Encoding.UTF8.GetBytes(v.ToString()))
                寫短(回, b.Length) : 寫(回, b)
            Case 型別.整數
                If 無 Then 回.WriteByte(0) : Return
                回.WriteByte(4) : 寫(回, BitConverter.GetBytes(Convert.ToInt32(v)))
            Case 型別.長整數
                If 無 Then 回.WriteByte(0) : Return
                回.WriteByte(8) : 寫(回, BitConverter.GetBytes(Convert.ToInt64(v)))
            Case 型別.位元
                If 無 Then 回.WriteByte(0) : Return
                回.WriteByte(1) : 回.WriteByte(If(Convert.ToInt64(v) <> 0, 1, 0))
            Case 型別.浮點
                If 無 Then 回.WriteByte(0) : Return
                回.WriteByte(8) : 寫(回, BitConverter.GetBytes(Convert.ToDouble(v, Globalization.CultureInfo.InvariantCulture)))
        End Select
    End Sub

    '==================================================================
    ' T-SQL to SQLite
    '==================================================================
    Private ReadOnly 接續字 As String() = {"ON", "LEFT", "RIGHT", "INNER", "FULL", "JOIN", "CROSS", "WHERE", "GROUP", "ORDER", "OUTER"}

    Function 轉換(sql As String) As String
        Dim 詞 = 切詞(sql)
        Dim 前綴(詞.Count) As String
        Dim 限 As String = Nothing
        Dim 連接 As New Stack(Of Boolean)
        Dim i = 0
        While i < 詞.Count
            Dim t = 詞(i)
            Dim u = t.ToUpperInvariant()
            If u = "N" AndAlso i + 1 < 詞.Count AndAlso 詞(i + 1).StartsWith("'") Then
                詞(i) = ""
            ElseIf t = "." AndAlso i + 2 < 詞.Count AndAlso 詞(i + 1).ToUpperInvariant() = "DBO" AndAlso 詞(i + 2) = "." Then
                詞(i + 1) = "" : 詞(i + 2) = ""
            ElseIf u = "TOP" Then
                Dim j = 下一(詞, i + 1)
                If j < 詞.Count AndAlso 詞(j) = "(" Then
                    Dim k = 下一(詞, j + 1)
                    限 = 詞(k)
                    For m = i To 下一(詞, k + 1) : 詞(m) = "" : Next
                ElseIf j < 詞.Count AndAlso IsNumeric(詞(j)) Then
                    限 = 詞(j) : 詞(i) = "" : 詞(j) = ""
                End If
            ElseIf u = "DELETE" Then
                Dim j = 下一(詞, i + 1)
                If j < 詞.Count AndAlso 詞(j).ToUpperInvariant() <> "FROM" Then 詞(i) = "DELETE FROM"
            ElseIf u = "LEFT" AndAlso 下一(詞, i + 1) < 詞.Count AndAlso 詞(下一(詞, i + 1)) = "(" Then
                ' LEFT(x, n) becomes SUBSTR(x, 1, n)
                詞(i) = "SUBSTR"
                Dim 深 = 0
                For m = 下一(詞, i + 1) To 詞.Count - 1
                    If 詞(m) = "(" Then 深 += 1
                    If 詞(m) = ")" Then 深 -= 1
                    If 深 = 1 AndAlso 詞(m) = "," Then 詞(m) = ", 1," : Exit For
                Next
            ElseIf u = "JOIN" Then
                ' A join whose right side is followed by another join rather than its ON gets
                ' parentheses around that side, closed before its own ON.
                Dim j = 下一(詞, i + 1)
                Dim 起 = j
                If 詞(j) = "(" Then
                    Dim 深 = 0
                    Do
                        If 詞(j) = "(" Then 深 += 1
                        If 詞(j) = ")" Then 深 -= 1
                        j += 1
                    Loop Until 深 = 0
                Else
                    j += 1
                    While j + 1 < 詞.Count AndAlso 詞(j) = "."
                        j += 2
                    End While
                End If
                j = 下一(詞, j)
                If j < 詞.Count AndAlso 詞(j).ToUpperInvariant() = "AS" Then j = 下一(詞, j + 1)
                If j < 詞.Count AndAlso Not 接續字.Contains(詞(j).ToUpperInvariant()) Then j = 下一(詞, j + 1)
                Dim 巢 = j < 詞.Count AndAlso 詞(j).ToUpperInvariant() <> "ON"
                If 巢 Then 前綴(起) &= "("
                連接.Push(巢)
            ElseIf u = "ON" AndAlso 連接.Count > 0 Then
                If 連接.Pop() Then 前綴(i) &= ")"
            End If
            i += 1
        End While
        Dim sb As New StringBuilder
        For m = 0 To 詞.Count - 1
            sb.Append(前綴(m)).Append(詞(m))
        Next
        Dim 結果 = sb.ToString().TrimEnd().TrimEnd(";"c)
        If 限 IsNot Nothing Then 結果 &= " LIMIT " & 限
        Return 結果
    End Function

    Private Function 下一(詞 As List(Of String), i As Integer) As Integer
        While i < 詞.Count AndAlso (詞(i) = "" OrElse Char.IsWhiteSpace(詞(i)(0)))
            i += 1
        End While
        Return i
    End Function

    ''' <summary>Splits into words, '…' literals, […] names, white space and single marks.</summary>
    Private Function 切詞(sql As String) As List(Of String)
        Dim 詞 As New List(Of String)
        Dim i = 0
        While i < sql.Length
            Dim c = sql(i)
            Dim j = i + 1
            If c = "'"c Then
                Do
                    While j < sql.Length AndAlso sql(j) <> "'"c
                        j += 1
                    End While
                    j += 1
                    ' A quote right after the closing one is a doubled quote inside the literal.
                    If j < sql.Length AndAlso sql(j) = "'"c Then j += 1 Else Exit Do
                Loop
            ElseIf c = "["c Then
                j = sql.IndexOf("]"c, i) + 1
            ElseIf c = "-"c AndAlso j < sql.Length AndAlso sql(j) = "-"c Then
                j = sql.IndexOf(ControlChars.Lf, i)
                If j < 0 Then j = sql.Length
            ElseIf Char.IsWhiteSpace(c) Then
                While j < sql.Length AndAlso Char.IsWhiteSpace(sql(j))
                    j += 1
                End While
            ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "@"c OrElse c = "#"c Then
                While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "#"c)
                    j += 1
                End While
            End If
            詞.Add(sql.Substring(i, j - i))
            i = j
        End While
        Return 詞
    End Function

End Module
