Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' A UDP channel to one module at IPAddress:PortNo, or to every module when IPAddress is a
''' broadcast address. It binds no fixed local port. Every datagram that arrives is queued with
''' its sender until GetByteData takes it, so one send can collect the replies of many modules.
''' ReceiveTimeout is in seconds: it opens a window whose end ChkRecvTmo reports.
''' </summary>
Public Class bcChannelUDP
    Implements bcChannel

    Private mErrMessage As String
    Private mClient As UdpClient
    Private mQueue As New Queue(Of KeyValuePair(Of IPEndPoint, Byte()))
    Private mRecvTimeout As Integer = 1
    Private mRecvEnd As DateTime = DateTime.MinValue
    Private mSendTimeout As Integer
    Private mNumCount As Integer
    Private mStrOut As String = ""

    Public Property IPAddress As String = ""
    Public Property PortNo As Integer

    Public ReadOnly Property ErrMessage() As String Implements bcChannel.ErrMessage
        Get
            Return mErrMessage
        End Get
    End Property

    Public WriteOnly Property NumCount() As Integer Implements bcChannel.NumCount
        Set(ByVal value As Integer)
            mNumCount = value
        End Set
    End Property

    ''' <summary>
    ''' Seconds from now until ChkRecvTmo reports the end of the receive window.
    ''' </summary>
    Public WriteOnly Property ReceiveTimeout() As Integer Implements bcChannel.ReceiveTimeout
        Set(ByVal value As Integer)
            mRecvTimeout = value
            mRecvEnd = DateTime.Now.AddSeconds(value)
        End Set
    End Property

    Public Function ChkRecvTmo() As Boolean Implements bcChannel.ChkRecvTmo
        Return DateTime.Now >= mRecvEnd
    End Function

    Public Property SendTimeout() As Integer Implements bcChannel.SendTimeout
        Get
            Return mSendTimeout
        End Get
        Set(ByVal value As Integer)
            mSendTimeout = value
        End Set
    End Property

    ''' <summary>
    ''' Opens a socket on a free local port and starts queueing what arrives on it.
    ''' </summary>
    Public Function Connect() As Boolean Implements bcChannel.Connect
        Try
            If mClient IsNot Nothing Then Return True
            mClient = New UdpClient(New IPEndPoint(Net.IPAddress.Any, 0))
            mClient.EnableBroadcast = True
            Dim lThread As New Thread(AddressOf ReceiveLoop)
            lThread.IsBackground = True
            lThread.Start(mClient)
            Return True
        Catch ex As Exception
            mErrMessage = ex.Message
            mClient = Nothing
            Return False
        End Try
    End Function

    Private Sub ReceiveLoop(xClient As Object)
        Dim lClient As UdpClient = DirectCast(xClient, UdpClient)
        Do
            Try
                Dim lFrom As New IPEndPoint(Net.IPAddress.Any, 0)
                Dim lData() As Byte = lClient.Receive(lFrom)
                SyncLock mQueue
                    mQueue.Enqueue(New KeyValuePair(Of IPEndPoint, Byte())(lFrom, lData))
                End SyncLock
            Catch ex As SocketException When ex.SocketErrorCode = SocketError.ConnectionReset
                ' An ICMP port-unreachable for an earlier send; keep listening.
            Catch ex As Exception
                ' The socket was closed by Disconnect.
                Exit Do
            End Try
        Loop
    End Sub

    Public Function Disconnect() As Boolean Implements bcChannel.Disconnect
        If mClient IsNot Nothing Then
            mClient.Close()
            mClient = Nothing
        End If
        Return True
    End Function

    Public ReadOnly Property Connected() As Boolean Implements bcChannel.Connected
        Get
            Return mClient IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Number of datagrams waiting in the queue.
    ''' </summary>
    Public ReadOnly Property UdpCntRecv As Integer
        Get
            SyncLock mQueue
                Return mQueue.Count
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Sender of the datagram at the head of the queue, which stays queued; "" when it is empty.
    ''' </summary>
    Public Function GetRemoteIP() As String
        SyncLock mQueue
            If mQueue.Count = 0 Then Return ""
            Return mQueue.Peek.Key.Address.ToString
        End SyncLock
    End Function

    ''' <summary>
    ''' Takes the datagram at the head of the queue; Nothing when it is empty.
    ''' </summary>
    Public Function GetByteData() As Byte() Implements bcChannel.GetByteData
        SyncLock mQueue
            If mQueue.Count = 0 Then Return Nothing
            Return mQueue.Dequeue.Value
        End SyncLock
    End Function

    ''' <summary>
    ''' Sends to IPAddress:PortNo after dropping stale datagrams, then waits for the first reply
    ''' (the receive window, at least one second). False when nothing came back.
    ''' </summary>
    Public Function SendMessage(ByVal xByteData() As Byte) As Boolean Implements bcChannel.SendMessage
        Return SendMessage(xByteData, IPAddress)
    End Function

    Public Function SendMessage(ByVal xByteData() As Byte, ByVal xIPAddress As String) As Boolean
        If Not Send(xByteData, xIPAddress) Then Return False
        Return WaitReply()
    End Function

    Private Function Send(ByVal xByteData() As Byte, ByVal xIPAddress As String) As Boolean
        Try
            If mClient Is Nothing AndAlso Not Connect() Then Return False
            ClearRevBuffer()
            mClient.Send(xByteData, xByteData.Length, New IPEndPoint(Net.IPAddress.Parse(xIPAddress), PortNo))
            Return True
        Catch ex As Exception
            mErrMessage = ex.Message
            Return False
        End Try
    End Function

    Private Function WaitReply() As Boolean
        Dim lEnd As DateTime = DateTime.Now.AddSeconds(Math.Max(mRecvTimeout, 1))
        Do While UdpCntRecv = 0
            If DateTime.Now >= lEnd Then
                mErrMessage = "Receive timeout."
                Return False
            End If
            Thread.Sleep(10)
        Loop
        Return True
    End Function

    Public Function SendMsgCount(ByVal xByteData() As Byte) As Boolean Implements bcChannel.SendMsgCount
        Return SendMessage(xByteData)
    End Function

    Public Function ReadMessage() As Boolean Implements bcChannel.ReadMessage
        Return WaitReply()
    End Function

    Public Function SendString(ByVal str As String, ByVal eof As String) As Boolean Implements bcChannel.SendString
        If Not Send(System.Text.Encoding.ASCII.GetBytes(str), IPAddress) Then Return False
        Return ReadString(eof)
    End Function

    ''' <summary>
    ''' Joins the queued datagrams into GetString's text until it holds vEOFValue.
    ''' </summary>
    Public Function ReadString(ByVal vEOFValue As String) As Boolean Implements bcChannel.ReadString
        Dim lText As String = ""
        Do
            If Not WaitReply() Then Return False
            lText &= System.Text.Encoding.ASCII.GetString(GetByteData())
        Loop Until lText.Contains(vEOFValue)
        mStrOut = lText
        Return True
    End Function

    Public Function GetString() As String Implements bcChannel.GetString
        Return mStrOut
    End Function

    Public Sub ClearRevBuffer() Implements bcChannel.ClearRevBuffer
        SyncLock mQueue
            mQueue.Clear()
        End SyncLock
        mStrOut = ""
    End Sub

    Public Function Name() As String Implements bcChannel.Name
        Return IPAddress
    End Function

End Class
