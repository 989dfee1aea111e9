''' <summary>
''' Runs ServerSecurity.exe under mono-service, as the README does, with a new config beside it and
''' a state folder of its own for the stand-ins, which stubs/env.sh has put on PATH and
''' LD_LIBRARY_PATH. The client's Sockets.TcpSocket talks to it.
''' </summary>
Public Class ServerHost
    Implements IDisposable

    Public Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly State As String = Path.Combine(Path.GetTempPath, "security-test-" & Guid.NewGuid.ToString("N"))
    Public Host As Process

    Public Sub New()
        Directory.CreateDirectory(State)
        File.Delete(Path.Combine(Folder, "ServerSecurity.ini"))
        Start()
    End Sub

    Public Sub Start()
        Dim Info As New ProcessStartInfo("mono-service", "--debug -l:" & Path.Combine(State, "lock") & " ServerSecurity.exe") With {.UseShellExecute = False, .WorkingDirectory = Folder}
        Info.EnvironmentVariables("SECURITY_STATE") = State
        Host = Process.Start(Info)
        Dim Deadline = Now.AddSeconds(30)
        Do Until Listening()
            If Host.HasExited OrElse Now > Deadline Then Throw New Exception("ServerSecurity did not start")
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Private Shared Function Listening() As Boolean
        Try
            Using Client As New Sockets.TcpClient("127.0.0.1", 60000)
            End Using
            Return True
        Catch ex As Sockets.SocketException
            Return False
        End Try
    End Function

    Public Sub Kill()
        If Not Host.HasExited Then Host.Kill()
        Host.WaitForExit()
        File.Delete(Path.Combine(State, "lock"))
    End Sub

    Public Function Send(Message As String) As String
        Return New ClientSecurity.Sockets().TcpSocket(Message, "127.0.0.1", 60000)
    End Function

    ''' <summary>Writes a stand-in's table, one row a line with tab-separated fields.</summary>
    Public Sub WriteTable(Name As String, ParamArray Rows() As String)
        File.WriteAllText(Path.Combine(State, Name), String.Join("", Rows.Select(Function(Row) Row.Replace("|", vbTab) & vbLf)))
    End Sub

    Public Function ReadTable(Name As String) As String
        Dim File = Path.Combine(State, Name)
        Return If(IO.File.Exists(File), IO.File.ReadAllText(File).Replace(vbTab, "|"), "")
    End Function

    ''' <summary>Waits for Condition up to a guard period and a half; returns whether it came.</summary>
    Public Shared Function WaitFor(Condition As Func(Of Boolean)) As Boolean
        Dim Deadline = Now.AddSeconds(7.5)
        Do Until Condition()
            If Now > Deadline Then Return False
            Threading.Thread.Sleep(100)
        Loop
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Kill()
        Directory.Delete(State, True)
    End Sub

End Class
