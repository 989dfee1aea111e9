''' <summary>Both GetPage overloads against a page this test serves on the loopback address.</summary>
Public Class DownWebCodeTests

    ''' <summary>Serves Body once with the given content type on a free port, until the listener is closed.</summary>
    Private Shared Function Serve(Body As Byte(), ContentType As String) As HttpListener
        ' Port 0 lets the system pick a free port; the probe is stopped so HttpListener can take
        ' it, and the prefix must end with /.
        Dim Probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Probe.Start()
        Dim Url = "http://127.0.0.1:" & CType(Probe.LocalEndpoint, IPEndPoint).Port & "/page/"
        Probe.Stop()
        Dim Listener As New HttpListener
        Listener.Prefixes.Add(Url)
        Listener.Start()
        ' Answers one request only; the content type names no charset, so decoding rests on
        ' GetPage's charset argument.
        Threading.Tasks.Task.Run(Sub()
                                     Dim Context = Listener.GetContext
                                     Context.Response.ContentType = ContentType
                                     Context.Response.ContentLength64 = Body.Length
                                     Context.Response.OutputStream.Write(Body, 0, Body.Length)
                                     Context.Response.Close()
                                 End Sub)
        Return Listener
    End Function

    <Fact>
    Public Sub GetPageDecodesByTheCharsetNamed()
        Using Listener = Serve(Encoding.GetEncoding("gb2312").GetBytes("服务器登陆安全"), "text/plain")
            ' The body is gb2312 bytes; the POST overload must decode them by that name to give
            ' the text back.
            Assert.Equal("服务器登陆安全", New ServerSecurity.DownWebCode().GetPage(Listener.Prefixes.First, "gb2312", ServerSecurity.DownWebCode.SendTypes.SendPost))
        End Using
    End Sub

    <Fact>
    Public Sub GetPageWithWebClientDecodesUtf8()
        Using Listener = Serve(Encoding.UTF8.GetBytes("服务器登陆安全"), "text/plain")
            ' The overload taking a CharSetTypes value, here with UTF-8 bytes.
            Assert.Equal("服务器登陆安全", New ServerSecurity.DownWebCode().GetPage(Listener.Prefixes.First, ServerSecurity.DownWebCode.CharSetTypes.UTF8))
        End Using
    End Sub

End Class
