''' <summary>
''' Stand-in for the COM class MSXML2.XMLHTTP, which CreateObject finds here by its ProgId: the
''' members that DownWebCode.GetPage calls, making a real synchronous HTTP request.
''' </summary>
<Runtime.InteropServices.ProgId("MSXML2.XMLHTTP")>
Public Class XMLHTTP

    Private Method As String
    Private Url As String
    Private Body As Byte()

    Public Sub Open(Method As String, Url As String, Async As Boolean)
        Me.Method = Method.ToUpperInvariant
        Me.Url = Url
    End Sub

    ''' <summary>Sends the request and keeps the response body, whatever the HTTP status.</summary>
    Public Sub Send()
        Dim Request = WebRequest.Create(Url)
        Request.Method = Method
        If Method = "POST" Then Request.ContentLength = 0
        Dim Response As WebResponse
        Try
            Response = Request.GetResponse
        Catch ex As WebException When ex.Response IsNot Nothing
            Response = ex.Response
        End Try
        Using Response
            Dim Received As New MemoryStream
            Response.GetResponseStream.CopyTo(Received)
            Body = Received.ToArray
        End Using
    End Sub

    Public ReadOnly Property ResponseBody As Byte()
        Get
            Return Body
        End Get
    End Property

End Class
