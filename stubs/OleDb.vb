' Stand-in for the three OleDb types that module SQL_連線字串 declares and never uses: Mono throws
' NotImplementedException from New OleDbConnection, which would stop the program the first time
' that module is touched. Types of the root namespace are found before Imports System.Data.OleDb.

Public Class OleDbConnection
End Class

Public Class OleDbCommand
End Class

Public Class OleDbDataReader
End Class
