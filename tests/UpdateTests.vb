''' <summary>
''' Tests the update check against a local HTTP server. Serve_Page takes a free loopback port from
''' Free_Port, answers one request with the given page, and returns an update-page address under it.
''' Each test stores that address in strUpdateURL before calling Auto_Update. The base timer answers
''' each message box with No and records "caption:text", so each test checks both the return code
''' and the recorded messages.
''' </summary>
Public Class UpdateTests
    Inherits UiTest

    Private Function Free_Port() As Integer
        Dim objListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        objListener.Start()
        ' Binding to port 0 lets the system pick an unused port, which Stop releases so the HTTP
        ' listener or the no-server test can use it.
        Free_Port = CType(objListener.LocalEndpoint, Net.IPEndPoint).Port
        objListener.Stop()
    End Function

    ''' <summary>
    ''' Serves strPage once on 127.0.0.1 and returns its address.
    ''' </summary>
    Private Function Serve_Page(ByVal strPage As String) As String
        Dim strURL As String = "http://127.0.0.1:" & Free_Port().ToString & "/"
        Dim objListener As New Net.HttpListener
        objListener.Prefixes.Add(strURL)
        objListener.Start()
        objListener.BeginGetContext(Sub(ar)
                                        Dim objContext As Net.HttpListenerContext = objListener.EndGetContext(ar)
                                        Dim bytPage() As Byte = System.Text.Encoding.UTF8.GetBytes(strPage)
                                        objContext.Response.ContentLength64 = bytPage.Length
                                        objContext.Response.OutputStream.Write(bytPage, 0, bytPage.Length)
                                        objContext.Response.Close()
                                        ' Closing the listener after one response means each page
                                        ' serves a single request, so every check needs its own
                                        ' Serve_Page call.
                                        objListener.Close()
                                    End Sub, Nothing)
        Return strURL & "update/ORCA_Nyukin_Ichiran.html"
    End Function

    <Fact>
    Public Sub Update_check_tells_a_newer_version_from_the_same_one()
        Dim objVersion As Version = GetType(frmMain).Assembly.GetName().Version

        strUpdateURL = Serve_Page("<p>Ver" & objVersion.Major & "." & objVersion.Minor & "." & (objVersion.Build + 1) & "</p>")
        Assert.Equal(0, Auto_Update())
        strUpdateURL = Serve_Page("<p>Ver" & objVersion.ToString(3) & "</p>")
        Assert.Equal(0, Auto_Update())

        Assert.Equal(2, strMessages.Count)
        Assert.StartsWith("バージョンアップ確認:新しいバージョン(Ver" & objVersion.Major & "." & objVersion.Minor & "." & (objVersion.Build + 1) & ")", strMessages(0))
        Assert.Equal("バージョンアップ確認:お使いのバージョンは最新です。", strMessages(1))
    End Sub

    <Fact>
    Public Sub Update_check_without_a_server_says_it_could_not_connect()
        ' Nothing listens on the just-freed port, so the connection fails and Auto_Update is
        ' expected to return -1.
        strUpdateURL = "http://127.0.0.1:" & Free_Port().ToString & "/update/ORCA_Nyukin_Ichiran.html"

        Assert.Equal(-1, Auto_Update())
        Assert.Equal({"バージョンアップ確認:バージョンアップ確認のページに接続できませんでした。"}, strMessages)
    End Sub

End Class
