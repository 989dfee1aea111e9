''' <summary>
''' Downloads a web page and returns it as text through two overloads of GetPage. The overload
''' taking a charset name opens a synchronous GET or POST with the MSXML2.XMLHTTP COM object and
''' sends no body. It passes the raw response bytes to BytesToBstr, which writes them into an ADODB
''' stream in binary mode, rewinds, switches to text mode with that charset and reads the text back.
''' The overload taking a CharSetTypes value uses WebClient instead: UTF8 selects UTF-8, GB2312
''' selects the system default encoding, and CharNull keeps the client's own default, which then
''' decodes the bytes.
''' </summary>
Public Class DownWebCode


    Public Enum SendTypes
        SendGet = 0
        SendPost = 1
    End Enum

    Public Enum CharSetTypes
        CharNull = 0
        GB2312 = 1
        UTF8 = 2
    End Enum


    Public Function GetPage(Url As String, CharSet As String, Optional SendType As SendTypes = SendTypes.SendGet) As String


        Dim Page As String

        Dim oHTTPRequest As Object = CreateObject("MSXML2.XMLHTTP")
        With oHTTPRequest

            If SendType = SendTypes.SendGet Then
                .Open("Get", Url, False)
            Else
                .Open("Post", Url, False)
            End If

            .Send
            Page = BytesToBstr(.ResponseBody, CharSet)
        End With
        oHTTPRequest = Nothing
        Return Page
    End Function
    Private Function BytesToBstr(body As Byte(), CharSet As String) As String
        Dim Text As String
        Dim objstream As Object = CreateObject("adodb.stream")
        With objstream
            .Type = 1
            .Mode = 3
            .Open
            .Write(body)
            .Position = 0
            .Type = 2
            .Charset = CharSet
            Text = .ReadText
            .Close
        End With
        objstream = Nothing
        Return Text
    End Function

    Public Function GetPage(Url As String, Optional CharSet As CharSetTypes = CharSetTypes.CharNull) As String
        Dim wcForHtmlDownload As WebClient = New WebClient

        If CharSet = CharSetTypes.UTF8 Then
            wcForHtmlDownload.Encoding = System.Text.Encoding.UTF8              ' UTF-8 网页handle
        ElseIf CharSet = CharSetTypes.GB2312 Then
            wcForHtmlDownload.Encoding = System.Text.Encoding.Default          '"GB2312 默认编码方式"
        End If

        Dim pageData() As Byte = wcForHtmlDownload.DownloadData(Url)
        Dim pageEncoding As System.Text.Encoding = wcForHtmlDownload.Encoding
        wcForHtmlDownload.Dispose()
        wcForHtmlDownload = Nothing

        Return pageEncoding.GetString(pageData)
    End Function


End Class
