' Lists the sessions on the local machine through the Windows Terminal Services API and keeps one
' record per qualifying session in ComputerLoginUserInfoList. The nested TSControl class declares
' the wtsapi32 entry points and native layouts. Its SessionEnumeration copies the unmanaged
' session array into managed WTS_SESSION_INFO values and then frees it. The constructor calls that
' once, asks WTSQuerySessionInformation for each session's user name, client name and WinStation
' name, and stores them with the session ID in a ComputerLoginUserInfoModel. The list is filled
' only at construction, so a new instance is needed to see later logons.
Imports System.Runtime.InteropServices

Public Class PCLoginUserInfo

    ''' <summary>
    ''' Snapshot built by the constructor; it holds sessions whose three queries all succeeded, in
    ''' enumeration order, and is empty rather than Nothing when none qualify.
    ''' </summary>
    Public ComputerLoginUserInfoList As List(Of ComputerLoginUserInfoModel)

    Public Class TSControl
        ''' <summary>
        ''' Members take the implicit values 0 to 9 in this order, which the native state field of
        ''' each session record is read into, so reordering them would mislabel states.
        ''' </summary>
        Public Enum WTS_CONNECTSTATE_CLASS
            WTSActive                   '// 用户登录到WinStation 
            WTSConnected                '// WinStation 已连接到客户端 
            WTSConnectQuery             '// 在断开过程中，WinStation正在连接到客户端 
            WTSShadow                   '// WinStation 正在“影子”另一个用户的会话 
            WTSDisconnected             '// WinStation未连接到客户端 
            WTSIdle                     '// WinStation 正等待客户端连接 
            WTSListen                   '// WinStation 正在监听连接 
            WTSReset                    '// WinStation正被内核模式下的组件重置 
            WTSDown                     '// WinStation 因错误而无法使用 
            WTSInit                     '// WinStation在初始化中
        End Enum
        ''' <summary>
        ''' Passed straight to WTSQuerySessionInformation as its implicit integer (WTSUserName is 5,
        ''' WTSClientName 10, WTSWinStationName 6), so inserting or moving a member changes which
        ''' information the native call returns.
        ''' </summary>
        Public Enum WTSInfoClass
            WTSInitialProgram
            WTSApplicationName
            WTSWorkingDirectory
            WTSOEMId
            WTSSessionId
            WTSUserName
            WTSWinStationName
            WTSDomainName
            WTSConnectState
            WTSClientBuildNumber
            WTSClientName
            WTSClientDirectory
            WTSClientProductId
            WTSClientHardwareId
            WTSClientAddress
            WTSClientDisplay
            WTSClientProtocolType
        End Enum
        ''' <summary>
        ''' Sequential layout with fields in this order mirrors the native record that
        ''' PtrToStructure reads, so adding, removing or reordering fields would shift every value
        ''' read from the buffer.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)> _
        Public Structure WTS_SESSION_INFO
            Public SessionID As Integer
            <MarshalAs(UnmanagedType.LPTStr)> Public pWinStationName As String
            Public state As WTS_CONNECTSTATE_CLASS
        End Structure
        ''' <summary>
        ''' ppSessionInfo receives the address of a native array allocated by the API, and pCount
        ''' receives its length; the array must be released with WTSFreeMemory once it has been
        ''' read.
        ''' </summary>
        <DllImport("wtsapi32", EntryPoint:="WTSEnumerateSessions", CharSet:=CharSet.Auto, SetLastError:=True)> _
        Private Shared Function WTSEnumerateSessions(ByVal hServer As System.Int32, _
                                                    ByVal Reserved As System.Int32, _
                                                    ByVal Version As System.Int32, _
                                                    ByRef ppSessionInfo As System.Int64, _
                                                    ByRef pCount As System.Int32) As Boolean
        End Function
        <DllImport("wtsapi32.dll")> _
        Public Shared Sub WTSFreeMemory(ByVal pMemory As System.IntPtr)
        End Sub

        ''/ <summary>
        ''/ 注销用户
        ''/ </summary>
        <DllImport("wtsapi32.dll")> _
        Public Shared Function WTSLogoffSession(ByVal hServer As System.Int32, _
        ByVal SessionId As System.Int64, _
        ByVal bWait As System.Boolean) As System.Boolean
        End Function
        <DllImport("Wtsapi32.dll")> _
        Public Shared Function WTSQuerySessionInformation(ByVal hServer As IntPtr, ByVal sessionId As Integer, ByVal wtsInfoClass As WTSInfoClass, ByRef ppBuffer As StringBuilder, ByRef pBytesReturned As Integer) As Boolean
        End Function
        ''' <summary>
        ''' 枚举当前已登录用户
        ''' </summary>
        Public Shared Function SessionEnumeration() As WTS_SESSION_INFO()
            Dim result As Boolean

            Dim wTS_SESSION_INFOs As WTS_SESSION_INFO()

            ' A server handle of 0 addresses the local machine, so only sessions on this computer
            ' are enumerated.
            Dim hServer As System.Int32 = 0 ' //必须为“NULL”??
            Dim sessioninfo As Int64 = 0
            Dim count As Int32 = 0
            Dim i As Integer
            Dim iReturn As Int64

            '// 枚举会话信息
            result = WTSEnumerateSessions(hServer, _
            0, _
            1, _
            sessioninfo, _
            count)

            ''// 错误检测是必要的，这里的测试是杜撰的，但是合理的
            ''// 这是更新后的C#方式了
            ReDim wTS_SESSION_INFOs(-1)

            ' On failure the zero-length array from the ReDim above is returned, so callers can
            ' loop over the result without a null check.
            If result Then
                ''// 现在已知会话数量，数组不再是零长度的
                ReDim wTS_SESSION_INFOs(count - 1)

                ' iReturn walks the native array while sessioninfo keeps its start for freeing;
                ' with three records of size S, reads happen at base, base+S and base+2S.
                iReturn = sessioninfo

                ''// 循环遍历返回的信息，并填充数组
                For i = 0 To count - 1
                    ''/ <summary>
                    ''/ 因为ppSessionInfo的返回类型是int64, 有一定的灵活性
                    ''/ 它能依靠ptrToStructure, 算法是ptrToStructure的字节大小, 和
                    ''/ 然后为每个循环添加该值的内容, 并相应地增加ptrToStructure的字节大小，
                    ''/ 因为它按顺序排列WTS_SESSION_INFO结构.
                    ''/ </summary>
                    Dim _ptr As New IntPtr(iReturn)
                    ' PtrToStructure builds a managed copy, including the station name string, so
                    ' the record stays valid after the buffer is freed below.
                    wTS_SESSION_INFOs(i) = CType(Marshal.PtrToStructure(_ptr, GetType(WTS_SESSION_INFO)), WTS_SESSION_INFO)
                    iReturn += Marshal.SizeOf(GetType(WTS_SESSION_INFO))
                Next

                ''// 释放内存
                Dim _ptr2 As New IntPtr(sessioninfo)
                ' Freed only after the loop because every PtrToStructure call reads from this
                ' buffer; freeing it earlier would leave the reads pointing at released memory.
                WTSFreeMemory(_ptr2)
            End If

            Return wTS_SESSION_INFOs

        End Function
    End Class

    ''' <summary>
    ''' Plain holder of four text properties; Sid receives the numeric session ID as text (session 2
    ''' becomes "2"), not a security identifier.
    ''' </summary>
    Public Class ComputerLoginUserInfoModel

        Private m_userName As String
        Private m_clientUserName As String
        Private m_sessionType As String
        Private m_Sid As String
        ''' <summary>
        ''' 登陆连接类型
        ''' </summary>
        Public Property SessionType() As String
            Get
                Return m_sessionType
            End Get
            Set(ByVal value As String)
                m_sessionType = value
            End Set
        End Property
        ''' <summary>
        ''' 客户端用户名
        ''' </summary>
        Public Property ClientUserName() As String
            Get
                Return m_clientUserName
            End Get
            Set(ByVal value As String)
                m_clientUserName = value
            End Set
        End Property
        ''' <summary>
        ''' 用户名
        ''' </summary>
        Public Property UserName() As String
            Get
                Return m_userName
            End Get
            Set(ByVal value As String)
                m_userName = value
            End Set
        End Property
        ''' <summary>
        ''' 登陆产生会话ID 
        ''' </summary>
        Public Property Sid() As String
            Get
                Return m_Sid
            End Get
            Set(ByVal value As String)
                m_Sid = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Runs the whole enumeration and the per-session queries synchronously, so constructing this
    ''' class blocks until every session has been queried.
    ''' </summary>
    Public Sub New()
        Dim sessioninfo() As TSControl.WTS_SESSION_INFO = TSControl.SessionEnumeration

        Dim ComputerLoginUserInfo As ComputerLoginUserInfoModel = Nothing

        ComputerLoginUserInfoList = New List(Of ComputerLoginUserInfoModel)

        ' A zero-length result from SessionEnumeration skips the loop and leaves the list empty.
        For i As Integer = 0 To sessioninfo.Length - 1

            ' Only a station name exactly equal to RDP-Tcp is skipped; any other name, including
            ' ones that merely begin with that text, is queried.
            If "RDP-Tcp" <> sessioninfo(i).pWinStationName Then

                ' Any exception while querying or filling one session is swallowed, so that
                ' session is left out and the loop goes on with the next one.
                Try
                    Dim bytes As Integer = 0
                    Dim _userName As New StringBuilder

                    Dim _clientUserName As New StringBuilder
                    Dim _sessionType As New StringBuilder

                    Dim gotUserName As Boolean
                    Dim gotClientName As Boolean
                    Dim gotSessionType As Boolean


                    ' bytes is shared by the three queries and only holds the last result. A
                    ' record is filled and added only when all three calls succeed.
                    gotUserName = TSControl.WTSQuerySessionInformation(IntPtr.Zero, sessioninfo(i).SessionID, TSControl.WTSInfoClass.WTSUserName, _userName, bytes)
                    gotClientName = TSControl.WTSQuerySessionInformation(IntPtr.Zero, sessioninfo(i).SessionID, TSControl.WTSInfoClass.WTSClientName, _clientUserName, bytes)
                    gotSessionType = TSControl.WTSQuerySessionInformation(IntPtr.Zero, sessioninfo(i).SessionID, TSControl.WTSInfoClass.WTSWinStationName, _sessionType, bytes)

                    If gotUserName Then
                        If gotClientName Then
                            If gotSessionType Then
                                ComputerLoginUserInfo = New ComputerLoginUserInfoModel
                                ComputerLoginUserInfo.UserName = _userName.ToString()
                                ComputerLoginUserInfo.ClientUserName = _clientUserName.ToString()
                                ComputerLoginUserInfo.SessionType = _sessionType.ToString
                                ' Integer SessionID is converted implicitly to the String
                                ' property.
                                ComputerLoginUserInfo.Sid = sessioninfo(i).SessionID
                                ComputerLoginUserInfoList.Add(ComputerLoginUserInfo)
                            End If
                        End If
                    End If


                Catch ex As Exception

                End Try

            End If

        Next


    End Sub

End Class
