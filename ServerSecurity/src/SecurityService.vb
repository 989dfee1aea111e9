''' <summary>
''' The ServerSecurity service that ProjectInstaller installs. It answers the client's messages on
''' TCP port 60000 and logs off the sessions that its config does not allow.
''' </summary>
Public Class SecurityService
    Inherits ServiceBase

    ''' <summary>The config keys in file order; the first five are the ones ReadConfig and SetConfig carry.</summary>
    Private Shared ReadOnly ConfigKeys As String() = {"AllowUsreName", "CheckClient", "ClientList", "AllowIPList", "MstscProt", "TCPPassWord", "RegUrl"}
    ''' <summary>
    ''' Sits beside the executing assembly, so the service's working directory does not matter.
    ''' </summary>
    Private Shared ReadOnly ConfigFile As String = Path.Combine(Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "ServerSecurity.ini")

    Private Request As New Request
    ''' <summary>
    ''' Stopping it in OnStop makes the waiting AcceptTcpClient throw, which ends Listen.
    ''' </summary>
    Private Listener As TcpListener
    Private GuardTimer As Timers.Timer

    Public Shared Sub Main()
        ServiceBase.Run(New SecurityService)
    End Sub

    Public Sub New()
        ServiceName = "ServerSecurity"
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        ' Defaults are written only when no file exists, so a changed password survives a restart;
        ' AllAdmin turns the account check off.
        If Not File.Exists(ConfigFile) Then
            SaveConfig(New Dictionary(Of String, String) From {{"AllowUsreName", "AllAdmin"}, {"CheckClient", "0"}, {"ClientList", ""}, {"AllowIPList", ""}, {"MstscProt", "3389"}, {"TCPPassWord", "123456"}, {"RegUrl", "http://127.0.0.1:60001/"}})
        End If
        ' Rebuilds the firewall rule at every start; the result is dropped, so a failing netsh
        ' does not stop the start.
        SetPortRule("")
        Listener = New TcpListener(IPAddress.Any, 60000)
        Listener.Start()
        ' A background thread lets OnStart return and does not keep the process alive.
        Dim ListenThread As New Threading.Thread(AddressOf Listen)
        ListenThread.IsBackground = True
        ListenThread.Start()
        CheckSessions()
        GuardTimer = New Timers.Timer(5000)
        ' Elapsed runs on a pool thread; the SyncLock in CheckSessions makes a slow check delay
        ' the next one instead of overlapping it.
        AddHandler GuardTimer.Elapsed, Sub() CheckSessions()
        GuardTimer.Start()
    End Sub

    Protected Overrides Sub OnStop()
        ' The timer stops first, so no check starts while stopping; Listener.Stop then ends
        ' Listen.
        GuardTimer.Stop()
        Listener.Stop()
    End Sub

    ''' <summary>The config file's text, or "" before it is first written.</summary>
    Private Function ConfigText() As String
        Return If(File.Exists(ConfigFile), File.ReadAllText(ConfigFile, Encoding.Default), "")
    End Function

    ''' <summary>One key of the config, from Current when the caller has read the text already.</summary>
    Private Function Config(Key As String, Optional Current As String = Nothing) As String
        Return Request.Keyss(If(Current, ConfigText()), Key)
    End Function

    ''' <summary>Writes every key, taking the changed ones from Changes and the rest from the file.</summary>
    Private Sub SaveConfig(Changes As Dictionary(Of String, String))
        Dim Current = ConfigText()
        Dim Text As New StringBuilder
        ' Rewrites all seven keys in order, one CRLF line each; ChangeTcpPwd passes only
        ' TCPPassWord, so the other six keep their file values.
        For Each Key In ConfigKeys
            Text.Append(Key & "=" & If(Changes.ContainsKey(Key), Changes(Key), Config(Key, Current)) & vbCrLf)
        Next
        File.WriteAllText(ConfigFile, Text.ToString, Encoding.Default)
    End Sub

    ''' <summary>One message a connection: read to the client's end of sending, answer, close.</summary>
    Private Sub Listen()
        Do
            Dim Client As TcpClient
            Try
                Client = Listener.AcceptTcpClient
            Catch ex As Exception
                Exit Sub ' OnStop stopped the listener
            End Try
            Dim StopAfterReply As Boolean
            Try
                Using Client
                    Dim Stream = Client.GetStream
                    Dim Received As New MemoryStream
                    ' CopyTo returns only when the client ends its sending side, as TcpSocket does
                    ' with Shutdown(Send); one connection is served at a time.
                    Stream.CopyTo(Received)
                    Dim Message = Encoding.Default.GetString(Received.ToArray)
                    Dim Reply = Answer(Message)
                    ' Decided before the reply is sent: only a ClientStopService that passed the
                    ' password check stops the service.
                    StopAfterReply = Request.Keys(Message, "act") = "ClientStopService" AndAlso Not Reply.StartsWith("Err")
                    Dim Bytes = Encoding.Default.GetBytes(Reply)
                    Stream.Write(Bytes, 0, Bytes.Length)
                End Using
            Catch ex As IOException
                StopAfterReply = False ' the client went away before the reply
            End Try
            ' This comes after the Using block, so the reply is already sent and the connection
            ' closed before the process exits.
            If StopAfterReply Then
                [Stop]()
                Environment.Exit(0)
            End If
        Loop
    End Sub

    Private Function Answer(Message As String) As String
        ' Keeps a message's config reads and writes from interleaving with CheckSessions.
        SyncLock Me
            Try
                ' Every act needs the password; the sent value is unescaped first, so a%26b
                ' matches a stored a&b.
                If Uri.UnescapeDataString(Request.Keys(Message, "TCPPassWord")) <> Config("TCPPassWord") Then Return "Err通讯密码错误"
                Select Case Request.Keys(Message, "act")
                    Case "ChkTCPPass"
                        Return "action=连接服务端成功&Registered=未注册"
                    Case "ReadConfig"
                        Dim Current = ConfigText()
                        ' Only the first five keys are sent, so TCPPassWord and RegUrl never leave
                        ' the server.
                        Return String.Join("&", From Key In ConfigKeys.Take(5) Select Key & "=" & Config(Key, Current))
                    Case "SetConfig"
                        ' Every key comes from the message, so one it omits is saved empty; the
                        ' rule is then rebuilt so port and address changes apply at once.
                        SaveConfig(ConfigKeys.Take(5).ToDictionary(Function(Key) Key, Function(Key) Request.Keys(Message, Key)))
                        Return SetPortRule("配置文件保存成功")
                    Case "UserList"
                        Dim List As New StringBuilder
                        For Each User In New PCLoginUserInfo().ComputerLoginUserInfoList
                            List.Append("Sid=" & User.Sid & "&UserName=" & User.UserName & "&ClientUserName=" & User.ClientUserName & "&SessionType=" & User.SessionType & "|")
                        Next
                        Return List.ToString
                    Case "Tsdiscon"
                        Return RunCommand("tsdiscon.exe", Request.Keys(Message, "sid"), "已断开用户连接")
                    Case "Logoff"
                        If PCLoginUserInfo.TSControl.WTSLogoffSession(0, Request.Keys(Message, "sid"), False) Then Return "用户已注销"
                        Return "Err注销用户失败"
                    Case "ChangeAdminPwd"
                        ' The password is unescaped and both values are quoted, so new p&ss=1
                        ' reaches net.exe whole; an unknown account makes it exit non-zero, giving
                        ' Err.
                        Return RunCommand("net.exe", "user """ & Request.Keys(Message, "AdminUserName") & """ """ & Uri.UnescapeDataString(Request.Keys(Message, "AdminPassWord")) & """", "管理员密码修改成功")
                    Case "shutdown"
                        Return RunCommand("shutdown.exe", "-r -t 0", "服务器正在重启")
                    Case "ChangeTcpPwd"
                        ' Every message rereads the file, so the next one must carry the new
                        ' password.
                        SaveConfig(New Dictionary(Of String, String) From {{"TCPPassWord", Uri.UnescapeDataString(Request.Keys(Message, "NewTCPPass"))}})
                        Return "通讯密码修改成功"
                    Case "firewallstauts"
                        Select Case Request.Keys(Message, "firewall")
                            Case "Startfirewall"
                                Return RunCommand("netsh.exe", "advfirewall set allprofiles state on", "防火墙已开启")
                            Case "Stopfirewall"
                                Return RunCommand("netsh.exe", "advfirewall set allprofiles state off", "防火墙已关闭")
                        End Select
                    Case "ClientStopService"
                        Return "服务端已停止"
                    Case "Registered"
                        ' The page is returned as it comes, decoded as utf-8; nothing is stored,
                        ' so ChkTCPPass keeps its fixed reply.
                        Return New DownWebCode().GetPage(Config("RegUrl") & "?UserName=" & Uri.EscapeDataString(Request.Keys(Message, "SoftUserName")) & "&PassWord=" & Uri.EscapeDataString(Request.Keys(Message, "SoftPassWord")), "utf-8")
                End Select
                Return "Err未知的命令"
            Catch ex As Exception
                Return "Err" & ex.Message
            End Try
        End SyncLock
    End Function

    ''' <summary>Runs a Windows command; its output becomes the Err reply when it fails.</summary>
    Private Function RunCommand(FileName As String, Arguments As String, Done As String) As String
        Try
            Dim Info As New ProcessStartInfo(FileName, Arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
            Using Command = Process.Start(Info)
                ' Exit code 0 gives Done and drops the output; any other code returns Err with
                ' stdout and stderr, trimmed.
                Dim Output = Command.StandardOutput.ReadToEnd & Command.StandardError.ReadToEnd
                Command.WaitForExit()
                If Command.ExitCode <> 0 Then Return "Err" & Output.Trim
            End Using
            Return Done
        Catch ex As Exception
            Return "Err" & ex.Message
        End Try
    End Function

    ''' <summary>Lets only the AllowIPList addresses reach the remote desktop port MstscProt.</summary>
    Private Function SetPortRule(Done As String) As String
        Dim Current = ConfigText()
        ' Deleting first leaves one ServerSecurity rule however often this runs; its result is
        ' dropped, so a first start with no rule is no error.
        RunCommand("netsh.exe", "advfirewall firewall delete rule name=ServerSecurity", "")
        Return RunCommand("netsh.exe", "advfirewall firewall add rule name=ServerSecurity dir=in action=allow protocol=TCP localport=" & Config("MstscProt", Current) & " remoteip=" & Config("AllowIPList", Current), Done)
    End Function

    ''' <summary>Logs off each session whose account, or client name when CheckClient is 1, is not allowed.</summary>
    Private Sub CheckSessions()
        SyncLock Me
            Dim Current = ConfigText()
            Dim AllowUsreName = Config("AllowUsreName", Current)
            Dim AllowedNames = AllowUsreName.Split(","c)
            ' Splitting an empty list gives one empty entry, so with CheckClient 1 only sessions
            ' with an empty client name pass.
            Dim ClientList = Config("ClientList", Current).Split(","c)
            Dim CheckClient = Config("CheckClient", Current) = "1"
            For Each User In New PCLoginUserInfo().ComputerLoginUserInfoList
                ' Sessions without an account, such as 65536 in the tests, are never logged off.
                If User.UserName = "" Then Continue For
                ' Either rule failing logs the session off, with names compared
                ' case-insensitively: with Administrator and OFFICE-PC allowed, bob is refused by
                ' account and administrator on HOME-PC by client.
                If (AllowUsreName <> "AllAdmin" AndAlso Not AllowedNames.Contains(User.UserName, StringComparer.OrdinalIgnoreCase)) OrElse
                   (CheckClient AndAlso Not ClientList.Contains(User.ClientUserName, StringComparer.OrdinalIgnoreCase)) Then
                    ' The result is ignored; a session still there is tried again at the next
                    ' tick.
                    PCLoginUserInfo.TSControl.WTSLogoffSession(0, User.Sid, False)
                End If
            Next
        End SyncLock
    End Sub

End Class
