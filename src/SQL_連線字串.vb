' Builds SQL Server connection strings for several databases and opens them through one shared
' module-level connection. A command is then prepared on it either for a data adapter or for a
' reader. The builder routines only fill string fields, and each ConnOpen routine only reads one
' of them, so the matching builder must run first. Each ConnOpen closes conn before opening, so
' only one database is connected at a time. CmdSet_For_DGV and CmdSet_For_dr both take their query
' from SQL1, so callers set SQL1 and open a connection before calling them.
Imports System.Data.SqlClient
Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient.SqlDataAdapter
Imports System.Data.SqlClient.SqlDataReader
Imports System.Data.SqlClient.SqlCommand
Imports System.Data
Imports System.Data.OleDb

Module SQL_連線字串

    ''' <summary>
    ''' One connection is shared by every open routine and by both command setups, so switching
    ''' databases reuses this object.
    ''' </summary>
    Public conn As New SqlConnection
    Public cmd As New SqlCommand
    Public da As New SqlDataAdapter
    ''' <summary>
    ''' Holds the reader from CmdSet_For_dr. It stays open on conn until it is closed or the next
    ''' ConnOpen closes the connection.
    ''' </summary>
    Public dr As SqlDataReader
    Public AccesCmd As OleDbCommand
    Public Acdr As OleDbDataReader
    Public ConString, ConString1, ConString2, ConString3, ConString4, AccessConString, SQL1, SQL2, SQL3, SQL4, SQL5, SQL6, SQL7, SQL8, SQL9, SQL10 As String   '查詢指令
    Public Access1 As New OleDbConnection

    Friend Sub SQL_連線字串_測試()
        ' The test builders use 登入人IP2 and the 正式 builders use 登入人IP1. Connection Timeout=0 makes
        ' Open wait without a limit.
        ConString_T = ("Data Source=" + 登入人IP2 + ";Initial Catalog=MIVETRO-GPS-ERP-SYS;Persist Security Info=True;User ID=<db_user>;Password=<db_password>;Max pool size = 200;Connection Timeout=0")
    End Sub
    Friend Sub SQL_連線字串_測試_工程SQL()
        ConString1_T = ("Data Source=" + 登入人IP2 + ";Initial Catalog=PROJECT-SYS;Persist Security Info=True;User ID=<db_user>;Password=<db_password>;Max pool size = 200; Connection Timeout=0")
    End Sub
    Friend Sub SQL_連線字串_測試_管理SQL()
        ConString3_T = ("Data Source=" + 登入人IP2 + ";Initial Catalog=MIVETRO-PGS-MSN;Persist Security Info=True;User ID=<db_user>;Password=<db_password>;Max pool size = 200; Connection Timeout=0")
    End Sub

    Friend Sub SQL_連線字串_正式()
        ConString = ("Data Source=" + 登入人IP1 + ";Initial Catalog=MIVETRO-GPS-ERP-SYS;Persist Security Info=True;User ID=<db_user>;Password=<db_password>;Max pool size = 200;Connection Timeout=0")
    End Sub
    Friend Sub SQL_連線字串_正式_工程SQL()
        ConString1 = ("Data Source=" + 登入人IP1 + ";Initial Catalog=PROJECT-SYS;Persist Security Info=True;User ID=<db_user>;Password=<db_password>;Max pool size = 200; Connection Timeout=0")
    End Sub
    Friend Sub SQL_連線字串_正式_管理SQL()
        ConString3 = ("Data Source=" + 登入人IP1 + ";Initial Catalog=MIVETRO-PGS-MSN;Persist Security Info=True;User ID=<db_user>;Password=<db_password>;Max pool size = 200; Connection Timeout=0")
    End Sub
    Friend Sub SQL_連線字串_測試_LINE_SQL()
        ConString4 = ("Data Source=" + Line通訊IP + ";Initial Catalog=" + Line伺服器名稱 + ";Persist Security Info=True;User ID=<db_user>;Password=<db_password>;Max pool size = 200; Connection Timeout=0")
    End Sub
    Friend Sub ConnOpen_T()
        ' Closing first is what allows ConnectionString to be changed, since SqlConnection rejects
        ' that while open. Close on an already closed connection does nothing.
        conn.Close()
        If conn.State = ConnectionState.Closed Then
            conn.ConnectionString = ConString_T
            conn.Open()
        End If
    End Sub
    Friend Sub ConnOpen_工程SQL_T()
        conn.Close()
        If conn.State = ConnectionState.Closed Then
            conn.ConnectionString = ConString1_T
            conn.Open()
        End If
    End Sub
    Friend Sub ConnOpen_管理SQL_T()
        conn.Close()
        If conn.State = ConnectionState.Closed Then
            conn.ConnectionString = ConString3_T
            conn.Open()
        End If
    End Sub
    Friend Sub ConnOpen_工程圖庫SQL_T()
        conn.Close()
        If conn.State = ConnectionState.Closed Then
            conn.ConnectionString = ConString2_T
            conn.Open()
        End If
    End Sub
    Friend Sub ConnOpen()
        conn.Close()
        If conn.State = ConnectionState.Closed Then
            conn.ConnectionString = ConString
            conn.Open()
        End If
    End Sub
    Friend Sub ConnOpen_工程SQL()
        conn.Close()
        If conn.State = ConnectionState.Closed Then
            conn.ConnectionString = ConString1
            conn.Open()
        End If
    End Sub
    Friend Sub ConnOpen_管理SQL()
        conn.Close()
        If conn.State = ConnectionState.Closed Then
            conn.ConnectionString = ConString3
            conn.Open()
        End If
    End Sub
    Friend Sub ConnOpen_工程圖庫SQL()
        conn.Close()
        If conn.State = ConnectionState.Closed Then
            conn.ConnectionString = ConString2
            conn.Open()
        End If
    End Sub
    Friend Sub ConnOpen_LINE_SQL()
        ' Unlike the other open routines, this one rebuilds its string on every call, so changes
        ' to Line通訊IP or Line伺服器名稱 take effect on the next call.
        SQL_連線字串_測試_LINE_SQL()
        conn.Close()
        If conn.State = ConnectionState.Closed Then
            conn.ConnectionString = ConString4
            conn.Open()
        End If
    End Sub
    ''' <summary>
    ''' Only wires SQL1 to the adapter, and nothing is queried here. If conn is closed when the
    ''' adapter fills, Fill opens and closes it by itself.
    ''' </summary>
    Friend Sub CmdSet_For_DGV()
        cmd.Connection = conn

        cmd.CommandText = SQL1

        da.SelectCommand = cmd
    End Sub

    Friend Sub CmdSet_For_dr()
        cmd.CommandText = SQL1
        cmd.Connection = conn
        ' ExecuteReader needs conn to be open already. These strings don't enable multiple active
        ' result sets, so running another command on conn fails while dr is still open.
        dr = cmd.ExecuteReader   '產生資料閱讀
    End Sub
End Module
