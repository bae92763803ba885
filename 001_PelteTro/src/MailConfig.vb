Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class MailConfig
    Protected sockSMTP As New Socket(AddressFamily.InterNetwork, System.Net.Sockets.SocketType.Stream, ProtocolType.Tcp)
    Protected m_Port As Short = 25
    Protected m_Remote As IPEndPoint
    Protected m_User As String
    Protected m_Pass As String
    Protected m_WaitBeforeReceive As Boolean
    Protected Const BufferLength As Short = 1024
    Dim bufferReceive As Byte() = New Byte(BufferLength) {}
    Dim bufferSend As Byte()

    Public Property RemoteServerAddress() As String
        Get
            Return m_Remote.Address.ToString
        End Get
        Set(ByVal Value As String)
            Try
                m_Remote = New IPEndPoint(Dns.Resolve(Value).AddressList(0), m_Port)
            Catch ex As Exception
                Throw New Exception("Invalid server address" & vbCrLf & ex.Message)
            End Try
        End Set
    End Property

    Public Property RemoteServerPort() As Integer
        Get
            Return m_Port
        End Get
        Set(ByVal Value As Integer)
            m_Port = CShort(Value)
            If m_Remote IsNot Nothing Then m_Remote.Port = m_Port
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return m_User
        End Get
        Set(ByVal Value As String)
            m_User = Value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return m_Pass
        End Get
        Set(ByVal Value As String)
            m_Pass = Value
        End Set
    End Property

    Public Sub New(ByVal UserName As String, ByVal Password As String)
        m_User = UserName
        m_Pass = Password
    End Sub

    Public Sub New()
    End Sub

    Public Property IncreaseNetworkCompatible() As Boolean
        Get
            Return m_WaitBeforeReceive
        End Get
        Set(ByVal Value As Boolean)
            m_WaitBeforeReceive = Value
        End Set
    End Property

    Public ReadOnly Property Statue As System.Data.ConnectionState
        Get
            If sockSMTP.Connected Then Return ConnectionState.Open
            Return ConnectionState.Closed
        End Get
    End Property

    Public Sub New(ByVal RemoteServer As String, ByVal UserName As String, ByVal Password As String, Optional ByVal RemoteServerPort As Short = 25)
        Try
            m_Remote = New IPEndPoint(Dns.Resolve(RemoteServer).AddressList(0), RemoteServerPort)
        Catch ex As Exception
            Throw New Exception("Invalid server address" & vbCrLf & ex.Message)
        End Try
        m_User = UserName
        m_Pass = Password
    End Sub

    Public Sub Reset()
        SendCommand("RSET")
    End Sub

    Private Function SendCommand(ByVal Command As String) As Byte()
        Try
            bufferSend = Encoding.ASCII.GetBytes(Command & vbCrLf)
            sockSMTP.Send(bufferSend)
            If m_WaitBeforeReceive Then
                Thread.Sleep(1000)
            End If
            Array.Clear(bufferReceive, 0, BufferLength)
            sockSMTP.Receive(bufferReceive)
            Return bufferReceive
        Catch ex As Exception
            Throw New Exception("Error In Sending Command To Server:" & vbCrLf & ex.Message)
        End Try
    End Function

    Public Function Quit() As Boolean
        Dim Message As String = ""
        If CorrectedResponse(SendCommand("QUIT"), Message) Then
            sockSMTP.Close()
            Return True
        Else
            Return False
        End If
    End Function

    Public Function AuthLogin() As Boolean
        If sockSMTP.Connected Then
            SendCommand("EHLO " & RemoteServerAddress)
            SendCommand("AUTH LOGIN")
            Dim Message As String = ""
            If CorrectedResponse(SendCommand(Convert.ToBase64String(Encoding.ASCII.GetBytes(UserName))), Message) Then
                Message = ""
                If CorrectedResponse(SendCommand(Convert.ToBase64String(Encoding.ASCII.GetBytes(Password))), Message) Then
                    Return True
                Else
                    Reset()
                    Return False
                End If
            Else
                Reset()
                Return False
            End If
        End If
        Return False
    End Function

    Public Function AuthLogin(ByVal UserName As String, ByVal Password As String) As Boolean
        Me.UserName = UserName
        Me.Password = Password
        Return AuthLogin()
    End Function

    Public Sub CloseForcedly()
        sockSMTP.Close()
    End Sub

    Private Function CorrectedResponse(ByVal ReceivedBytes As Byte(), Optional ByRef Message As String = "") As Boolean
        Dim ascii As String = Encoding.ASCII.GetString(ReceivedBytes)
        Message = ascii
        Select Case ascii.Substring(0, 1)
            Case CStr(1), CStr(2), CStr(3)
                Return True
            Case CStr(4), CStr(5)
                Return False
        End Select
        Return False
    End Function

    Public Function Connect() As Boolean
        Try
            If sockSMTP.Connected Then Return True
            sockSMTP.Connect(m_Remote)
            If sockSMTP.Connected Then
                sockSMTP.Receive(bufferReceive)
                SendCommand("HELLO " & RemoteServerAddress)
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            sockSMTP.Close()
            Throw New Exception("Failed to Connect Host:" & vbCrLf & ex.Message)
        End Try
    End Function
End Class
