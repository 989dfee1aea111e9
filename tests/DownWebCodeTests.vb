''' <summary>Both GetPage overloads against a page this test serves on the loopback address.</summary>
Public Class DownWebCodeTests

    ''' <summary>Serves Body once with the given content type on a free port; returns its address.</summary>
    Private Shared Function Serve(Body As Byte(), ContentType As String) As String
        Dim Probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        Dim Url = "http://127.0.0.1:" & CType(Probe.LocalEndpoint, IPEndPoint).Port & "/page/"
        Probe.Stop()
        Dim Listener As New HttpListener
        Listener.Prefixes.Add(Url)
        Listener.Start()
        Threading.Tasks.Task.Run(Sub()
                                     Dim Context = Listener.GetContext
                                     Context.Response.ContentType = ContentType
                                     Context.Response.ContentLength64 = Body.Length
                                     Context.Response.OutputStream.Write(Body, 0, Body.Length)
                                     Context.Response.Close()
                                     Listener.Stop()
                                 End Sub)
        Return Url
    End Function

    <Fact>
    Public Sub GetPageDecodesByTheCharsetNamed()
        Dim Url = Serve(Encoding.GetEncoding("gb2312").GetBytes("服务器登陆安全"), "text/plain")
        Assert.Equal("服务器登陆安全", New ServerSecurity.DownWebCode().GetPage(Url, "gb2312", ServerSecurity.DownWebCode.SendTypes.SendPost))
    End Sub

    <Fact>
    Public Sub GetPageWithWebClientDecodesUtf8()
        Dim Url = Serve(Encoding.UTF8.GetBytes("服务器登陆安全"), "text/plain")
        Assert.Equal("服务器登陆安全", New ServerSecurity.DownWebCode().GetPage(Url, ServerSecurity.DownWebCode.CharSetTypes.UTF8))
    End Sub

End Class
