Option Explicit On
Option Strict On

Imports System.Threading
Imports System.ComponentModel
Imports System.Net.Sockets
Imports EnvDTE
Imports EnvDTE80
Imports Microsoft.VisualStudio.CommandBars
Imports MlRuntime
Imports System.Net

Module modUDP
#Region "UDP Server"
    ''' <summary>
    ''' Split delimiter built from the separator constant, so the listener cuts each datagram into
    ''' fields on "|".
    ''' </summary>
    Private Delimiters() As Char = {aclPDU_PARAM_SEPARATOR}

    ''' <summary>
    ''' Field positions in a datagram, COMMAND|LOGON_DATE|LOGON_TIME|LICENSE_KEY|HOST_NAME. Index 3
    ''' is the license key and index 4 is the host name.
    ''' </summary>
    Private Enum enumParts
        epCOMMAND
        epLOGON_DATE
        epLOGON_TIME
        epLICENSE_KEY
        epHOST_NAME
    End Enum

    ''' <summary>
    ''' Peers seen on the network, one entry per sender IP address. The list is recreated by each
    ''' InitializeAndLogOn, filled from the listener thread and read by the timer callback.
    ''' </summary>
    Public LoggedOnUsers As BindingList(Of clsLoggedOnUser)

    Private m_Client As UdpClient
    Private m_Port As Integer
    Private m_MyLogonDate As String
    Private m_MyLogonTime As String
    Private m_Timer As Threading.Timer
    Private m_szHostName As String
    Private m_GroupAddress As IPAddress
    Private m_LocalHost As IPHostEntry
    Private m_RemoteEP As IPEndPoint

    Private Const aclPDU_PARAM_SEPARATOR As Char = "|"c

    Private Const aclPDU_COMMAND_REQUEST_LOGOFF As String = "LOGOFF"
    Private Const aclPDU_COMMAND_REQUEST_UPDATE As String = "REQUEST_UPDATE"
    Private Const aclPDU_COMMAND_REPLY_UPDATE As String = "REPLY_UPDATE"

    ''' <summary>
    ''' Joins the multicast group on the port, starts the background listener, announces this
    ''' instance with REQUEST_UPDATE and schedules a single license check five seconds later. Errors
    ''' inside the Try are swallowed, so a failure before the timer is created means the check never
    ''' runs.
    ''' </summary>
    Friend Sub InitializeAndLogOn(Optional ByVal Port As Integer = 1261)

        m_Port = Port
        m_MyLogonDate = Now.ToShortDateString
        m_MyLogonTime = Now.ToShortTimeString
        m_szHostName = Dns.GetHostName
        m_LocalHost = Dns.GetHostEntry(m_szHostName)
        LoggedOnUsers = New BindingList(Of clsLoggedOnUser)

        Try
            ' The socket, group and listener thread are created only while no client exists. A
            ' repeated call just resends the request and restarts the timer against a fresh, empty
            ' user list.
            If m_Client Is Nothing Then
                m_Client = New Sockets.UdpClient(Port)
                ' Multicast address: every instance bound to the same port receives each send to
                ' this group.
                m_GroupAddress = IPAddress.Parse("224.0.0.1")
                m_Client.JoinMulticastGroup(m_GroupAddress)
                m_RemoteEP = New IPEndPoint(m_GroupAddress, m_Port)
                Dim t As System.Threading.Thread = New System.Threading.Thread(AddressOf ListenerThreadMain)
                t.Start()
            End If

            'Send msg requesting reply 'REQUEST_UPDATE|LOGON_DATE|LOGON_TIME|LICENSE_KEY|HOST_NAME'
            SendData(aclPDU_COMMAND_REQUEST_UPDATE, m_MyLogonDate, m_MyLogonTime, AddInSettings.LicenseKey, m_LocalHost.HostName)

            'Everyone on the network is logged on by the time we check after 5 seconds
            m_Timer = New Threading.Timer(New TimerCallback(AddressOf TimerMethod), Nothing, 5000, -1)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Closing the client makes the listener's blocking Receive throw, and that thread then ends
    ''' through its empty Catch.
    ''' </summary>
    Friend Sub TerminateAndLogOff()
        If Not m_Client Is Nothing Then
            m_Client.Close()
            m_Client = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Joins the parts with "|" and sends them as ASCII to the multicast endpoint, so ("LOGOFF",
    ''' "x") goes out as the bytes of "LOGOFF|x". Only the len bytes actually encoded are sent.
    ''' </summary>
    Private Sub SendData(ParamArray strParts() As String)

        Dim msg As String = String.Join(aclPDU_PARAM_SEPARATOR, strParts)
        Dim buf(msg.Length) As Byte
        Dim Enc As Text.Encoding = Text.Encoding.ASCII
        Dim len As Integer = Enc.GetBytes(msg.ToCharArray, 0, msg.Length, buf, 0)

        Dim sent As Integer = m_Client.Send(buf, len, m_RemoteEP)

    End Sub

    ''' <summary>
    ''' Runs on its own thread and loops until Receive or any handler throws. Every exception ends
    ''' the loop silently.
    ''' </summary>
    Private Sub ListenerThreadMain()
        Try
            Dim Enc As Text.Encoding = Text.Encoding.ASCII
            While True

                Dim msg As String
                Dim buf() As Byte
                Dim Sender As IPEndPoint = Nothing
                buf = m_Client.Receive(Sender) 'msg returns from sender when the user logs in/off

                msg = Enc.GetString(buf)

                ' simplistic implementation, of a protocol
                ' COMMAND|PARAM1|PARAM2
                Dim parts As String() = msg.Split(Delimiters)
                ' Datagrams with fewer than four fields are dropped, which guarantees the
                ' license-key index exists. Packets carrying another license key are also dropped,
                ' so only instances that share this key count each other.
                If parts.Length > 3 Then
                    If parts(CInt(enumParts.epLICENSE_KEY)) = AddInSettings.LicenseKey Then
                        Select Case parts(CInt(enumParts.epCOMMAND))
                            Case aclPDU_COMMAND_REQUEST_LOGOFF
                                ' The user is matched by sender IP address, not by host name.
                                RemoveUser(Sender.Address.ToString)
                            Case aclPDU_COMMAND_REPLY_UPDATE
                                ' A reply needs all five fields. Its sender is added, or refreshed
                                ' if already listed, by IP, and its logon data is copied in.
                                If parts.Length > CInt(enumParts.epHOST_NAME) Then
                                    Dim LoggedOnUser As clsLoggedOnUser = AddUser(Sender.Address.ToString)
                                    LoggedOnUser.LogOnDate = CType(parts(CInt(enumParts.epLOGON_DATE)), String)
                                    LoggedOnUser.LogOnTime = CType(parts(CInt(enumParts.epLOGON_TIME)), String)
                                    LoggedOnUser.HostName = CType(parts(CInt(enumParts.epHOST_NAME)), String)
                                End If
                            ' A request registers its sender even when the sender is this machine;
                            ' only the reply to it is suppressed.
                            Case = aclPDU_COMMAND_REQUEST_UPDATE
                                If parts.Length > CInt(enumParts.epHOST_NAME) Then
                                    Dim LoggedOnUser As clsLoggedOnUser = AddUser(Sender.Address.ToString)
                                    LoggedOnUser.LogOnDate = CType(parts(CInt(enumParts.epLOGON_DATE)), String)
                                    LoggedOnUser.LogOnTime = CType(parts(CInt(enumParts.epLOGON_TIME)), String)
                                    LoggedOnUser.HostName = CType(parts(CInt(enumParts.epHOST_NAME)), String)

                                    ' send a response to the one requesting update
                                    Dim isName As Boolean = False 'until proven otherwise
                                    ' The sender is compared against every address of this host,
                                    ' so a request sent by this instance gets no reply from it.
                                    For Each ipDevice As IPAddress In m_LocalHost.AddressList
                                        If ipDevice.Equals(Sender.Address) Then
                                            isName = True 'don't send a reply when this message was sent by this user
                                            Exit For
                                        End If
                                    Next
                                    If Not isName Then
                                        ' Answers with this instance's own logon data, so the
                                        ' requester learns about it.
                                        SendData(aclPDU_COMMAND_REPLY_UPDATE, m_MyLogonDate, m_MyLogonTime, AddInSettings.LicenseKey, m_LocalHost.HostName)
                                    End If
                                End If
                        End Select
                    End If
                End If

            End While

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs once on a timer thread. If more distinct IPs were seen than mLicenseCount, it warns and
    ''' clears IsLicensed. For example, with mLicenseCount 1 and two users, the message reads "1
    ''' license" and "2 concurrent users", and IsLicensed becomes False.
    ''' </summary>
    Private Sub TimerMethod(state As Object)

        Try
            If LoggedOnUsers.Count > mLicenseCount Then
                Call clsMessage.ShowMessage(MLString.ml_string(349, "You have ") & mLicenseCount & If(mLicenseCount = 1, MLString.ml_string(298, " license"), MLString.ml_string(881, " licenses")) & MLString.ml_string(350, " for the Multi-Language Add-In.") + vbCrLf + String.Format(MLString.ml_string(883, "{0} concurrent users have been detected."), LoggedOnUsers.Count), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                IsLicensed = False
            End If

        Catch ex As Exception
            Dim ef As New frmError
            ef.ShowError(ex, "Unhandled error")
        End Try

    End Sub

    ''' <summary>
    ''' Linear search by exact IP string; returns Nothing when the address is not listed.
    ''' </summary>
    Private Function FindUser(ByVal strIPAddr As String) As clsLoggedOnUser
        For Each LoggedOnUser As clsLoggedOnUser In LoggedOnUsers
            If LoggedOnUser.IpAddress.Equals(strIPAddr) Then
                Return LoggedOnUser
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the existing entry for the IP or appends a new one, so repeated requests and replies
    ''' from one host never duplicate it.
    ''' </summary>
    Private Function AddUser(ByVal strIPAddr As String) As clsLoggedOnUser
        Dim LoggedOnUser As clsLoggedOnUser = FindUser(strIPAddr)

        If LoggedOnUser Is Nothing Then
            LoggedOnUser = New clsLoggedOnUser
            LoggedOnUser.IpAddress = strIPAddr
            LoggedOnUsers.Add(LoggedOnUser)
        End If

        Return LoggedOnUser
    End Function

    ''' <summary>
    ''' Does nothing when the IP is not listed.
    ''' </summary>
    Private Sub RemoveUser(ByVal strIPAddr As String)
        Dim LoggedOnUser As clsLoggedOnUser = FindUser(strIPAddr)

        If Not LoggedOnUser Is Nothing Then
            LoggedOnUsers.Remove(LoggedOnUser)
        End If
    End Sub
#End Region
End Module

''' <summary>
''' Holds one peer's IP address, logon date and time strings, and host name, as received in its
''' datagram.
''' </summary>
Friend Class clsLoggedOnUser
    Private mIpAddress As String
    Private mLogOnDate As String
    Private mLogOnTime As String
    Private mHostName As String

    Public Property IpAddress() As String
        Get
            Return mIpAddress
        End Get
        Set(value As String)
            mIpAddress = value
        End Set
    End Property

    Public Property LogOnDate() As String
        Get
            Return mLogOnDate
        End Get
        Set(value As String)
            mLogOnDate = value
        End Set
    End Property

    Public Property LogOnTime() As String
        Get
            Return mLogOnTime
        End Get
        Set(value As String)
            mLogOnTime = value
        End Set
    End Property

    Public Property HostName() As String
        Get
            Return mHostName
        End Get
        Set(value As String)
            mHostName = value
        End Set
    End Property

End Class
