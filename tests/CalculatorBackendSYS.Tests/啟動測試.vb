''' <summary>The start's check of the live server before the salary forms open.</summary>
Public Class 啟動測試

    ''' <summary>
    ''' A live address that takes each connection and drops it before the login: the check fails, so
    ''' the program ends without opening a form, and the test server is left untouched.
    ''' </summary>
    <Fact>
    Public Sub 正式伺服器無法登入時不開啟表單()
        Dim 聽 As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        聽.Start()
        Threading.Tasks.Task.Run(Sub()
                                     Do
                                         聽.AcceptTcpClient().Close()
                                     Loop
                                 End Sub)
        Try
            Using 環境 As New 執行環境("")
                環境.指向("127.0.0.1," & 環境.正式埠, CType(聽.LocalEndpoint, Net.IPEndPoint).Port)
                環境.執行程式()
                Assert.Equal(0, 環境.查詢(環境.測試埠, "SELECT * FROM 工人薪資彙總報表").Rows.Count)
            End Using
        Finally
            聽.Stop()
        End Try
    End Sub
End Class
