''' <summary>
''' Windows Forms front end that runs a remote server by sending query-string commands over TCP and
''' showing the replies. Each command handler builds an "act=..." string that ends with the escaped
''' communication password. It sends that string and the ServerIP text to Sockets.TcpSocket, then
''' strips the "Err" marker from the reply before showing it in a message box. Named values are read
''' out of replies with Request.Keys. The connection check saves the server address and password,
''' and the form restores them at load. Saving settings becomes possible only after a successful
''' read.
''' </summary>
Public Class Main
    ''' <summary>
    ''' One instance serves every handler, so all commands go through the same TcpSocket call with
    ''' the address and password taken from the form at click time.
    ''' </summary>
    Dim Sockets As New ClientSecurity.Sockets
    ''' <summary>
    ''' Reads named values out of server replies, both whole replies and single user-list entries.
    ''' </summary>
    Dim Request As New ClientSecurity.Request

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ToolStripStatusLabel1.Text = "正在读取配置文件..."
        ' Lets the status label repaint before the blocking socket call holds up the UI thread.
        Application.DoEvents()
        Dim tcp As String
        tcp = Sockets.TcpSocket("act=ReadConfig&TCPPassWord=" & Uri.EscapeDataString(TCPPassWord.Text), ServerIP.Text, 60000)

        ' Any reply containing "Err" counts as a failure, and the marker is removed for display,
        ' so a reply of "ErrABC" shows "ABC".
        If InStr(tcp, "Err") > 0 Then
            MsgBox(Replace(tcp, "Err", ""))
        Else
            ' A stored value of "AllAdmin" is shown as an empty box rather than as literal text.
            AllowUsreName.Text = IIf(Request.Keys(tcp, "AllowUsreName") = "AllAdmin", "", Request.Keys(tcp, "AllowUsreName"))
            ' A server value of "0" selects item 1 and anything else selects item 0, which mirrors
            ' the save path that sends "1" only when "是" is selected.
            CheckClient.SelectedIndex = IIf(Request.Keys(tcp, "CheckClient") = "0", "1", "0")
            ClientList.Text = Request.Keys(tcp, "ClientList")
            AllowIPList.Text = Request.Keys(tcp, "AllowIPList")
            MstscProt.Text = Request.Keys(tcp, "MstscProt")
            ' Saving is unlocked only after a read succeeds, so a save always follows a loaded
            ' configuration.
            Button2.Enabled = True
        End If
        ToolStripStatusLabel1.Text = "配置文件读取完成"
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' The port box is not checked here; only these three fields must be non-empty before
        ' anything is sent.
        If AllowUsreName.Text = "" Or ClientList.Text = "" Or AllowIPList.Text = "" Then
            MsgBox("必须填写完整")
            Exit Sub
        End If
        ToolStripStatusLabel1.Text = "正在保存配置文件..."
        Application.DoEvents()
        Dim tcp As String
        tcp = Sockets.TcpSocket("act=SetConfig&AllowUsreName=" & AllowUsreName.Text & "&CheckClient=" & IIf(CheckClient.SelectedItem = "是", "1", "0") & "&ClientList=" & ClientList.Text & "&AllowIPList=" & AllowIPList.Text & "&TCPPassWord=" & Uri.EscapeDataString(TCPPassWord.Text) & "&MstscProt=" & MstscProt.Text, ServerIP.Text, 60000)
        MsgBox(Replace(tcp, "Err", ""))
        ToolStripStatusLabel1.Text = "配置文件保存完成"
    End Sub

    Private Sub 读取用户ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 读取用户ToolStripMenuItem.Click
        ToolStripStatusLabel1.Text = "正在获取用户列表..."
        Application.DoEvents()
        ' The list is cleared before the request, so an error reply leaves it empty rather than
        ' stale.
        ListView1.Items.Clear()
        Dim tcp As String
        Dim ls() As String
        tcp = Sockets.TcpSocket("act=UserList&TCPPassWord=" & Uri.EscapeDataString(TCPPassWord.Text), ServerIP.Text, 60000)
        If InStr(tcp, "Err") > 0 Then
            MsgBox(Replace(tcp, "Err", ""))
        ElseIf InStr(tcp, "|") > 0 Then
            Dim entry As String
            ' The reply is one entry per "|"-separated piece. Pieces without a Sid, such as an
            ' empty piece after a trailing "|", are skipped.
            ls = Split(tcp, "|")
            Dim lvu As ListViewItem
            For Each entry In ls
                If Request.Keys(entry, "Sid") <> "" Then
                    lvu = ListView1.Items.Add(Request.Keys(entry, "Sid"))
                    ' Columns end up as Sid (0), UserName (1), ClientUserName (2), SessionType (3)
                    ' and a status (4), which is "断开" (disconnected) when SessionType is empty and
                    ' "活动" (active) otherwise. The menu handlers below rely on these indexes.
                    lvu.SubItems.AddRange({Request.Keys(entry, "UserName"), Request.Keys(entry, "ClientUserName"), Request.Keys(entry, "SessionType"), IIf(Request.Keys(entry, "SessionType") = "", "断开", "活动")})
                End If
            Next
        End If
        ToolStripStatusLabel1.Text = "用户列表获取完成"
    End Sub

    Private Sub 断开连接ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 断开连接ToolStripMenuItem.Click
        If ListView1.SelectedItems.Count > 0 Then
            ' An empty SessionType column marks a session already disconnected, so no request is
            ' sent.
            If ListView1.SelectedItems.Item(0).SubItems.Item(3).Text = "" Then
                MsgBox("该用户已断开")
                Exit Sub
            Else
                ToolStripStatusLabel1.Text = "正在让用户与服务器断开连接..."
                Application.DoEvents()
                Dim tcp As String
                tcp = Sockets.TcpSocket("act=Tsdiscon&sid=" & ListView1.SelectedItems.Item(0).Text & "&TCPPassWord=" & Uri.EscapeDataString(TCPPassWord.Text), ServerIP.Text, 60000)
                MsgBox(Replace(tcp, "Err", ""))
                ' On success the row is updated locally to match the disconnected form from a
                ' fresh list, without fetching it again.
                If InStr(tcp, "Err") = 0 Then
                    ListView1.SelectedItems.Item(0).SubItems.Item(3).Text = ""
                    ListView1.SelectedItems.Item(0).SubItems.Item(4).Text = "断开"
                End If
                ToolStripStatusLabel1.Text = "服务器断开用户连接完成"
            End If
        Else
            Exit Sub
        End If
    End Sub

    Private Sub 注销用户ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 注销用户ToolStripMenuItem.Click
        If ListView1.SelectedItems.Count > 0 Then
            ToolStripStatusLabel1.Text = "正在让服务器注销用户..."
            Application.DoEvents()
            Dim tcp As String
            tcp = Sockets.TcpSocket("act=Logoff&sid=" & ListView1.SelectedItems.Item(0).Text & "&TCPPassWord=" & Uri.EscapeDataString(TCPPassWord.Text), ServerIP.Text, 60000)
            MsgBox(Replace(tcp, "Err", ""))
            ' A logged-off user is removed from the list only when the reply has no "Err".
            If InStr(tcp, "Err") = 0 Then ListView1.SelectedItems.Item(0).Remove()
            ToolStripStatusLabel1.Text = "服务器注销用户完成"
        Else
            Exit Sub
        End If
    End Sub

    Private Sub 修改密码ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 修改密码ToolStripMenuItem.Click
        If ListView1.SelectedItems.Count > 0 Then
            ToolStripStatusLabel1.Text = "正在修改用户密码"
            Application.DoEvents()
            Dim NewPassWord As String
            ' InputBox returns an empty string on cancel, so nothing is sent then.
            NewPassWord = InputBox("请输入新的密码", "修改管理员密码")
            If NewPassWord <> "" Then
                Dim tcp As String
                ' The account name comes from column 1 (UserName) of the selected row.
                tcp = Sockets.TcpSocket("act=ChangeAdminPwd&AdminUserName=" & ListView1.SelectedItems.Item(0).SubItems.Item(1).Text & "&AdminPassWord=" & Uri.EscapeDataString(NewPassWord) & "&TCPPassWord=" & Uri.EscapeDataString(TCPPassWord.Text), ServerIP.Text, 60000)
                MsgBox(Replace(tcp, "Err", ""))
            End If
            ToolStripStatusLabel1.Text = "用户密码修改完成"
        Else
            Exit Sub
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If UserName.Text = "" Or PassWord.Text = "" Then
            MsgBox("请填写完整")
            Exit Sub
        End If
        ToolStripStatusLabel1.Text = "正在修改用户密码"
        Application.DoEvents()
        Dim tcp As String
        tcp = Sockets.TcpSocket("act=ChangeAdminPwd&AdminUserName=" & UserName.Text & "&AdminPassWord=" & Uri.EscapeDataString(PassWord.Text) & "&TCPPassWord=" & Uri.EscapeDataString(TCPPassWord.Text), ServerIP.Text, 60000)
        MsgBox(Replace(tcp, "Err", ""))
        ToolStripStatusLabel1.Text = "用户密码修改完成"
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If ServerIP.Text = "" Or TCPPassWord.Text = "" Then
            MsgBox("请填写完整")
            Exit Sub
        End If
        Dim tcp As String
        ' The current password is sent as both the new and the current value, so this only checks
        ' the connection and password.
        tcp = Sockets.TcpSocket("act=ChkTCPPass&NewTCPPass=" & Uri.EscapeDataString(TCPPassWord.Text) & "&TCPPassWord=" & Uri.EscapeDataString(TCPPassWord.Text), ServerIP.Text, 60000)
        If InStr(tcp, "Err") = 0 Then
            ToolStripStatusLabel1.Text = Request.Keys(tcp, "action")
            Dim SaveConfig As String = ServerIP.Text + "," + TCPPassWord.Text
            ' Saved as "address,password" with the same encoding that Main_Load reads back.
            My.Computer.FileSystem.WriteAllText(Application.StartupPath + "\config.db", SaveConfig, False, System.Text.Encoding.Default)
            MsgBox(Request.Keys(tcp, "action"))
            ' The title shows whatever the reply carries under "Registered".
            Me.Text = "服务器登陆安全(客户端) (" & Request.Keys(tcp, "Registered") & ")"
        Else
            MsgBox(Replace(tcp, "Err", ""))
        End If
    End Sub

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If My.Computer.FileSystem.FileExists(Application.StartupPath + "\config.db") = True Then
            Dim ConFig As String = My.Computer.FileSystem.ReadAllText(Application.StartupPath + "\config.db", System.Text.Encoding.Default)
            If InStr(ConFig, ",") > 0 Then
                ' The split is limited to two parts, so only the first comma separates the fields:
                ' "host,ab,c" gives address "host" and password "ab,c".
                Dim loadconfig As Array = Split(ConFig, ",", 2)
                ServerIP.Text = loadconfig(0)
                TCPPassWord.Text = loadconfig(1)
            End If
        End If
        ' The form opens on TabPage4 whether or not a saved configuration was found.
        TabControl1.SelectedTab = TabPage4
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ToolStripStatusLabel1.Text = "正在重启服务器中..."
        Application.DoEvents()
        Dim tcp As String
        tcp = Sockets.TcpSocket("act=shutdown" & "&TCPPassWord=" & Uri.EscapeDataString(TCPPassWord.Text), ServerIP.Text, 60000)
        MsgBox(Replace(tcp, "Err", ""))
        ' The status bar gets the raw reply, including any "Err" marker.
        ToolStripStatusLabel1.Text = tcp
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ToolStripStatusLabel1.Text = "正在修改通讯密码..."
        Application.DoEvents()
        Dim tcp As String = String.Empty
        Dim NewTcpPass As String
        NewTcpPass = InputBox("请输入新的通讯密码", "修改通讯密码")
        ' A cancelled or empty input clears the status text and sends nothing.
        If NewTcpPass = "" Then ToolStripStatusLabel1.Text = "" : Exit Sub
        tcp = Sockets.TcpSocket("act=ChangeTcpPwd&NewTCPPass=" & Uri.EscapeDataString(NewTcpPass) & "&TCPPassWord=" & Uri.EscapeDataString(TCPPassWord.Text), ServerIP.Text, 60000)
        MsgBox(Replace(tcp, "Err", ""))
        ToolStripStatusLabel1.Text = tcp
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ToolStripStatusLabel1.Text = "正在开启防火墙..."
        Application.DoEvents()
        Dim tcp As String
        ' Button5 and Button7 send the same action and differ only in the firewall value.
        tcp = Sockets.TcpSocket("act=firewallstauts&firewall=Startfirewall" & "&TCPPassWord=" & Uri.EscapeDataString(TCPPassWord.Text), ServerIP.Text, 60000)
        MsgBox(Replace(tcp, "Err", ""))
        ToolStripStatusLabel1.Text = tcp
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ToolStripStatusLabel1.Text = "正在关闭防火墙..."
        Application.DoEvents()
        Dim tcp As String
        tcp = Sockets.TcpSocket("act=firewallstauts&firewall=Stopfirewall" & "&TCPPassWord=" & Uri.EscapeDataString(TCPPassWord.Text), ServerIP.Text, 60000)
        MsgBox(Replace(tcp, "Err", ""))
        ToolStripStatusLabel1.Text = tcp
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ToolStripStatusLabel1.Text = "正在停止服务端..."
        Application.DoEvents()
        Dim tcp As String
        tcp = Sockets.TcpSocket("act=ClientStopService&ClientStopService=停止服务" & "&TCPPassWord=" & Uri.EscapeDataString(TCPPassWord.Text), ServerIP.Text, 60000)
        MsgBox(Replace(tcp, "Err", ""))
        ToolStripStatusLabel1.Text = tcp
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If SoftUserName.Text = "" Or SoftPassWord.Text = "" Then
            MsgBox("请填写帐号和密码")
            Exit Sub
        End If
        ToolStripStatusLabel1.Text = "正在停止服务端..."
        Application.DoEvents()
        Dim tcp As String
        ' Unlike the password field, the account name and password here are sent without escaping.
        tcp = Sockets.TcpSocket("act=Registered&SoftUserName=" & SoftUserName.Text & "&SoftPassWord=" & SoftPassWord.Text & "&TCPPassWord=" & Uri.EscapeDataString(TCPPassWord.Text), ServerIP.Text, 60000)
        MsgBox(Replace(tcp, "Err", ""))
        ToolStripStatusLabel1.Text = tcp
    End Sub
End Class
