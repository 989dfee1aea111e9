''' <summary>
''' Stand-in for the COM class adodb.stream, which CreateObject finds here by its ProgId: the
''' members that DownWebCode calls to turn bytes into text by a charset name.
''' </summary>
<Runtime.InteropServices.ProgId("adodb.stream")>
Public Class ADODBStream

    Private Buffer As MemoryStream

    ''' <summary>1 binary, 2 text.</summary>
    Public Property [Type] As Integer
    Public Property Mode As Integer
    Public Property Charset As String = "unicode"

    Public Sub Open()
        Buffer = New MemoryStream
    End Sub

    Public Sub Write(Bytes As Byte())
        Buffer.Write(Bytes, 0, Bytes.Length)
    End Sub

    Public Property Position As Long
        Get
            Return Buffer.Position
        End Get
        Set(value As Long)
            Buffer.Position = value
        End Set
    End Property

    ''' <summary>Decodes the bytes from Position to the end with the encoding Charset names.</summary>
    Public Function ReadText() As String
        Dim Bytes(CInt(Buffer.Length - Buffer.Position) - 1) As Byte
        Buffer.Read(Bytes, 0, Bytes.Length)
        Return Encoding.GetEncoding(Charset).GetString(Bytes)
    End Function

    Public Sub Close()
        Buffer.Dispose()
    End Sub

End Class
