''' <summary>
''' The client's side of the protocol: one message a connection, in Encoding.Default.
''' </summary>
Public Class Sockets

    ''' <summary>
    ''' Sends Message to the server, ends the sending side and returns the whole reply; when the
    ''' server can't be reached, "Err" and the reason.
    ''' </summary>
    Public Function TcpSocket(Message As String, ServerIP As String, Port As Integer) As String
        Try
            Using Client As New TcpClient(ServerIP, Port)
                Dim Stream = Client.GetStream
                Dim Bytes = Encoding.Default.GetBytes(Message)
                Stream.Write(Bytes, 0, Bytes.Length)
                Client.Client.Shutdown(SocketShutdown.Send)
                Using Reader As New StreamReader(Stream, Encoding.Default)
                    Return Reader.ReadToEnd
                End Using
            End Using
        Catch ex As Exception
            Return "Err" & ex.Message
        End Try
    End Function

End Class
