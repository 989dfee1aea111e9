''' <summary>Each act of the protocol, sent by the client's TcpSocket to the server under mono-service.</summary>
Public Class ServerTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance per test, so each test starts a fresh server with a deleted
    ''' config and password 123456.
    ''' </summary>
    Private ReadOnly Server As New ServerHost
    Private ReadOnly Request As New ClientSecurity.Request

    Public Sub Dispose() Implements IDisposable.Dispose
        Server.Dispose()
    End Sub

    <Fact>
    Public Sub ChkTCPPassReportsUnregistered()
        ' ChkTCPPass ignores NewTCPPass; the reply is parsed with the client's own Keys.
        Dim Reply = Server.Send("act=ChkTCPPass&NewTCPPass=123456&TCPPassWord=123456")
        Assert.DoesNotContain("Err", Reply)
        Assert.NotEqual("", Request.Keys(Reply, "action"))
        Assert.Equal("未注册", Request.Keys(Reply, "Registered"))
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefusedAndChangesNothing()
        ' The wrong password is refused before the act runs, so 123456 still works afterwards.
        Assert.StartsWith("Err", Server.Send("act=ChangeTcpPwd&NewTCPPass=x&TCPPassWord=654321"))
        Assert.DoesNotContain("Err", Server.Send("act=ReadConfig&TCPPassWord=123456"))
    End Sub

    <Fact>
    Public Sub UnknownActIsRefused()
        ' A right password with an act the server lacks still gets Err.
        Assert.StartsWith("Err", Server.Send("act=Format&TCPPassWord=123456"))
    End Sub

    <Fact>
    Public Sub ReadConfigGivesTheDefaults()
        ' The exact default reply, with TCPPassWord and RegUrl left out.
        Assert.Equal("AllowUsreName=AllAdmin&CheckClient=0&ClientList=&AllowIPList=&MstscProt=3389", Server.Send("act=ReadConfig&TCPPassWord=123456"))
    End Sub

    <Fact>
    Public Sub SetConfigSavesAndSetsThePortRule()
        ' Keys are read by name, so their order in the message does not matter.
        Dim Reply = Server.Send("act=SetConfig&AllowUsreName=Administrator&CheckClient=1&ClientList=OFFICE-PC&AllowIPList=10.1.1.1,10.1.1.2&TCPPassWord=123456&MstscProt=3390")
        Assert.DoesNotContain("Err", Reply)
        Assert.Equal("AllowUsreName=Administrator&CheckClient=1&ClientList=OFFICE-PC&AllowIPList=10.1.1.1,10.1.1.2&MstscProt=3390", Server.Send("act=ReadConfig&TCPPassWord=123456"))
        ' One line only: the rule OnStart added was deleted before the new one was added.
        Assert.Equal("name=ServerSecurity dir=in action=allow protocol=TCP localport=3390 remoteip=10.1.1.1,10.1.1.2" & vbLf, Server.ReadTable("firewall-rules"))
    End Sub

    <Fact>
    Public Sub ChangeTcpPwdReplacesThePasswordOverARestart()
        ' a&b is sent as a%26b so its & does not split the message; the server stores it
        ' unescaped.
        Assert.DoesNotContain("Err", Server.Send("act=ChangeTcpPwd&NewTCPPass=" & Uri.EscapeDataString("a&b") & "&TCPPassWord=123456"))
        Assert.StartsWith("Err", Server.Send("act=ReadConfig&TCPPassWord=123456"))
        Assert.Contains("TCPPassWord=a&b" & vbCrLf, File.ReadAllText(Path.Combine(ServerHost.Folder, "ServerSecurity.ini")))
        ' Kill and Start show that OnStart keeps the existing file instead of writing the defaults
        ' again.
        Server.Kill()
        Server.Start()
        Assert.StartsWith("Err", Server.Send("act=ReadConfig&TCPPassWord=123456"))
        Assert.DoesNotContain("Err", Server.Send("act=ReadConfig&TCPPassWord=" & Uri.EscapeDataString("a&b")))
    End Sub

    <Fact>
    Public Sub ClientStopServiceRepliesThenEndsTheProcess()
        Assert.DoesNotContain("Err", Server.Send("act=ClientStopService&ClientStopService=停止服务&TCPPassWord=123456"))
        ' The reply comes first; the process must then exit within 10 s.
        Assert.True(Server.Host.WaitForExit(10000))
    End Sub

    <Fact>
    Public Sub UserListGivesEverySession()
        ' Rows are sid|type|user|client; only the two with a user name are listed, in row order,
        ' each ending with |.
        Server.WriteTable("sessions", "1|RDP-Tcp#1|Administrator|OFFICE-PC", "3|Idle", "2||bob|HOME-PC", "65536|RDP-Tcp||")
        Assert.Equal("Sid=1&UserName=Administrator&ClientUserName=OFFICE-PC&SessionType=RDP-Tcp#1|Sid=2&UserName=bob&ClientUserName=HOME-PC&SessionType=|", Server.Send("act=UserList&TCPPassWord=123456"))
    End Sub

    <Fact>
    Public Sub TsdisconEmptiesTheStationName()
        Server.WriteTable("sessions", "1|RDP-Tcp#1|Administrator|OFFICE-PC", "2|RDP-Tcp#2|bob|HOME-PC")
        Assert.DoesNotContain("Err", Server.Send("act=Tsdiscon&sid=2&TCPPassWord=123456"))
        ' bob's session stays, but its session type now reads empty.
        Assert.EndsWith("Sid=2&UserName=bob&ClientUserName=HOME-PC&SessionType=|", Server.Send("act=UserList&TCPPassWord=123456"))
    End Sub

    <Fact>
    Public Sub LogoffRemovesTheSession()
        Server.WriteTable("sessions", "1|RDP-Tcp#1|Administrator|OFFICE-PC", "2|RDP-Tcp#2|bob|HOME-PC")
        Assert.DoesNotContain("Err", Server.Send("act=Logoff&sid=2&TCPPassWord=123456"))
        Assert.DoesNotContain("bob", Server.Send("act=UserList&TCPPassWord=123456"))
        ' The same sid again fails, as the session is gone.
        Assert.StartsWith("Err", Server.Send("act=Logoff&sid=2&TCPPassWord=123456"))
    End Sub

    <Fact>
    Public Sub ChangeAdminPwdSetsAKnownAccountsPasswordOnly()
        Server.WriteTable("accounts", "Administrator|old", "bob|old")
        ' Space, & and = in the password survive escaping and quoting; the unknown account fails
        ' and leaves the table with only bob's row changed.
        Assert.DoesNotContain("Err", Server.Send("act=ChangeAdminPwd&AdminUserName=bob&AdminPassWord=" & Uri.EscapeDataString("new p&ss=1") & "&TCPPassWord=123456"))
        Assert.StartsWith("Err", Server.Send("act=ChangeAdminPwd&AdminUserName=nobody&AdminPassWord=x&TCPPassWord=123456"))
        Assert.Equal("Administrator|old" & vbLf & "bob|new p&ss=1" & vbLf, Server.ReadTable("accounts"))
    End Sub

    <Fact>
    Public Sub ShutdownRecordsARestart()
        Assert.DoesNotContain("Err", Server.Send("act=shutdown&TCPPassWord=123456"))
        ' EndsWith checks the last line recorded.
        Assert.EndsWith("shutdown -r -t 0" & vbLf, Server.ReadTable("shutdown"))
    End Sub

    <Fact>
    Public Sub FirewallstautsTurnsTheFirewallOnAndOff()
        Assert.DoesNotContain("Err", Server.Send("act=firewallstauts&firewall=Startfirewall&TCPPassWord=123456"))
        ' The table holds only the latest state.
        Assert.Equal("on" & vbLf, Server.ReadTable("firewall"))
        Assert.DoesNotContain("Err", Server.Send("act=firewallstauts&firewall=Stopfirewall&TCPPassWord=123456"))
        Assert.Equal("off" & vbLf, Server.ReadTable("firewall"))
    End Sub

    <Fact>
    Public Sub GuardLogsOffRefusedAccountsAndClients()
        ' Row 2 fails the account list, row 3 passes it case-insensitively but HOME-PC is not a
        ' listed client, and 65536 has no user.
        Server.WriteTable("sessions", "1|RDP-Tcp#1|Administrator|OFFICE-PC", "2|RDP-Tcp#2|bob|OFFICE-PC", "3|RDP-Tcp#3|administrator|HOME-PC", "65536|RDP-Tcp||")
        Assert.DoesNotContain("Err", Server.Send("act=SetConfig&AllowUsreName=Administrator&CheckClient=1&ClientList=OFFICE-PC&AllowIPList=10.1.1.1&TCPPassWord=123456&MstscProt=3389"))
        ' The logoff comes on a timer tick, so WaitFor allows 7.5 s, one and a half periods.
        Assert.True(ServerHost.WaitFor(Function() Not Server.ReadTable("sessions").Contains("bob")))
        Assert.True(ServerHost.WaitFor(Function() Not Server.ReadTable("sessions").Contains("HOME-PC")))
        Assert.Equal("1|RDP-Tcp#1|Administrator|OFFICE-PC" & vbLf & "65536|RDP-Tcp||" & vbLf, Server.ReadTable("sessions"))
    End Sub

    <Fact>
    Public Sub RegisteredIsRefusedByTheLicenceServer()
        Dim Root = New DirectoryInfo(ServerHost.Folder)
        ' Walks up from the build output to the folder holding stubs.
        Do Until Directory.Exists(Path.Combine(Root.FullName, "stubs"))
            Root = Root.Parent
        Loop
        Using Licence = Process.Start("python3", Path.Combine(Root.FullName, "stubs", "licence", "licence-server.py"))
            Try
                ' Gives the script a second to start before the request goes to RegUrl.
                Threading.Thread.Sleep(1000)
                Assert.StartsWith("Err", Server.Send("act=Registered&SoftUserName=test&SoftPassWord=test&TCPPassWord=123456"))
                ' Registered stores nothing, so ChkTCPPass gives the same fixed value.
                Assert.Equal("未注册", Request.Keys(Server.Send("act=ChkTCPPass&NewTCPPass=123456&TCPPassWord=123456"), "Registered"))
            Finally
                ' Sits in Finally so a failed assert does not leave the script running.
                Licence.Kill()
            End Try
        End Using
    End Sub

End Class
