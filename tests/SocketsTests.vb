''' <summary>
''' Checks that TcpSocket answers Err instead of throwing when nothing listens, using a loopback
''' port freed just before the call.
''' </summary>
Public Class SocketsTests

    <Fact>
    Public Sub TcpSocketAnswersErrWhenNothingListens()
        Dim Listener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        Listener.Start()
        Dim Port = CType(Listener.LocalEndpoint, IPEndPoint).Port
        Listener.Stop()
        Assert.StartsWith("Err", New ClientSecurity.Sockets().TcpSocket("act=ChkTCPPass&TCPPassWord=123456", "127.0.0.1", Port))
    End Sub

End Class
