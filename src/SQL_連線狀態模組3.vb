Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Threading

Module SQL_連線狀態模組3

    Private BgWorker3 As BackgroundWorker = New BackgroundWorker
    Private bConnect As Boolean
    Private ServerIP As String

    ''' <summary>
    ''' Returns True once the worker's attempt opens a connection. Returns False when none is made
    ''' within the timeout, on an empty address, or on an error, which is shown in a message box.
    ''' </summary>
    Public Function ConnectTest3(varServerIP As String, Optional ByVal varTimeout As Decimal = 1) As Boolean

        ' A worker still blocked on an earlier attempt is left to it; this attempt takes a new one.
        ' The handler is taken off first so that each call runs the attempt once.
        If BgWorker3.IsBusy Then
            BgWorker3 = New BackgroundWorker
        End If
        RemoveHandler BgWorker3.DoWork, AddressOf BgWorker3_DoWork
        AddHandler BgWorker3.DoWork, AddressOf BgWorker3_DoWork

        If BgWorker3.CancellationPending Then
            BgWorker3.CancelAsync()
        End If

        Try
            If varServerIP <> "" Then
                ServerIP = varServerIP

                If varTimeout <= 0 Then
                    varTimeout = 1.5
                End If

                Dim nTimeout As Integer
                ' The result is polled in 100 ms steps: 1 gives 10 checks, about one second, 1.5
                ' gives 15, and 0.05 gives none.
                nTimeout = Int(varTimeout * 10)

                ' This is reset before the worker starts so a result from an earlier call is not
                ' read.
                bConnect = False

                BgWorker3.WorkerSupportsCancellation = True
                ' Start the asynchronous operation.
                BgWorker3.RunWorkerAsync()

                For i As Integer = 1 To nTimeout Step 1
                    Thread.Sleep(100)

                    If bConnect = True Then Return True
                Next i


                ConnectTest3 = False
                BgWorker3.CancelAsync()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function

    Private Sub BgWorker3_DoWork(sender As Object, e As DoWorkEventArgs)
        ConnectMSSQLServer()
    End Sub

    Private Function ConnectMSSQLServer() As Boolean
        Dim con3 As New SqlConnection()
        con3.ConnectionString = ("Data Source=" + ServerIP + ";Initial Catalog=MIVETRO-GPS-ERP-SYS;Persist Security Info=True;User ID=<db_user>;Password=<db_password>;Max pool size = 200;Connection Timeout=0")

        Try
            con3.Open()
            con3.Close()
            bConnect = True
        Catch ex As Exception
        End Try

    End Function

End Module
