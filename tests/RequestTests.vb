''' <summary>
''' Checks Request's three readers on text split by &amp;, by line ends and by a given separator,
''' each giving "" for a key that is absent.
''' </summary>
Public Class RequestTests

    Private ReadOnly Request As New ServerSecurity.Request

    <Fact>
    Public Sub KeysReadsUpToTheNextAmpersand()
        Assert.Equal("1", Request.Keys("act=UserList&Sid=1&TCPPassWord=123456", "Sid"))
        Assert.Equal("123456", Request.Keys("act=UserList&Sid=1&TCPPassWord=123456", "TCPPassWord"))
        Assert.Equal("", Request.Keys("act=UserList&Sid=1", "UserName"))
        ' User occurs only inside the value UserList and gives "", so text inside a value is not
        ' taken for a key.
        Assert.Equal("", Request.Keys("act=UserList&Sid=1", "User"))
    End Sub

    <Fact>
    Public Sub KeyssReadsUpToTheLineEnd()
        Dim Config = "AllowUsreName=AllAdmin" & vbCrLf & "MstscProt=3389" & vbCrLf & "TCPPassWord=123456"
        Assert.Equal("AllAdmin", Request.Keyss(Config, "AllowUsreName"))
        Assert.Equal("123456", Request.Keyss(Config, "TCPPassWord"))
        Assert.Equal("", Request.Keyss(Config, "ClientList"))
        ' TCPPass, the start of TCPPassWord, gives "": a key must match whole.
        Assert.Equal("", Request.Keyss(Config, "TCPPass"))
    End Sub

    <Fact>
    Public Sub KeyFReadsUpToTheGivenSeparator()
        Assert.Equal("a", Request.KeyF("x=a;y=b", "x", ";"))
        Assert.Equal("b", Request.KeyF("x=a;y=b", "y", ";"))
        Assert.Equal("", Request.KeyF("x=a;y=b", "z", ";"))
        ' The letter a occurs only as a value, so it is not found as a key.
        Assert.Equal("", Request.KeyF("x=a;y=b", "a", ";"))
    End Sub

End Class
