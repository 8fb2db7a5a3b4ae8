' Uploads the records in temp.bin, in the current directory, to a remote server as HTTP POST
' bodies sent over raw TCP sockets. uploadData reads the system and network settings from the CL29
' main display and cuts the file into batches of at most 1000 lines. For each batch it opens a
' connection with Connect, sends an HTTP header plus a form-style head through SocketSend, streams
' each record as hex text, then waits for the reply with SocketReceive. Each socket wrapper begins
' an asynchronous operation and polls a shared ManualResetEvent that its static callback sets. The
' checkbox arrays built on Load decide which channels appear in the head and which values each
' line contributes.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text
Imports System.IO
Imports MELVANEX

Public Class UploadForm
    Private mGarveFen As bpGarveFen
    Private mModelConfig As ModelConfig
    ''' <summary>
    ''' Supplies MainDisp, whose controls hold the channel checkboxes and the system and network
    ''' settings; it must be assigned through the CL29 property before Load runs.
    ''' </summary>
    Private WithEvents mHwConfig As CL29
    Private _ServerAddress As IPAddress
    Private Format_Point As String() = {"F0", "F1", "F2", "F3"}

    Public Sub New()
        InitializeComponent()
        AddHandler btnUpload.Click, AddressOf btnUpload_Click
    End Sub

    ''' <summary>
    ''' Only stores the two references and returns True in every case, so the result carries no
    ''' status.
    ''' </summary>
    Public Function InitData(xGarvefen As bpGarveFen, xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        Return True
    End Function

    Public Property CL29() As CL29
        Get
            Return mHwConfig
        End Get
        Set(ByVal value As CL29)
            mHwConfig = value
        End Set
    End Property

    ''' <summary>
    ''' Connect to server
    ''' </summary>
    Private Function Connect(ByVal server As String, ByVal port As Integer, ByRef client As Socket) As Boolean
        ' Connect to the remote endpoint.
        connectDone.Reset()
        ' client is ByRef because a failed attempt replaces it with a new socket, and the caller
        ' must then use the replacement. The loop makes at most 20 passes, each a 3-second wait,
        ' so it waits about 60 seconds at worst. A pass counts whether it timed out or retried,
        ' and a failed connection on the 20th pass reports failure.
        client.BeginConnect(server, port, New AsyncCallback(AddressOf ConnectCallback), client)
        Dim i As Integer = 0
        Do
            If connectDone.WaitOne(3000) Then
                If Not client.Connected Then
                    If i = 19 Then
                        ShowMessage("Connect server fail")
                        Return False
                    End If
                    ' A socket whose connect attempt finished without connecting is discarded and
                    ' a fresh one is started; the event is reset before the new BeginConnect so a
                    ' stale signal cannot end the next wait.
                    client.Close()
                    client = Nothing
                    client = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                    connectDone.Reset()
                    client.BeginConnect(server, port, New AsyncCallback(AddressOf ConnectCallback), client)
                Else
                    ShowMessage("Connect server completely")
                    Return True
                End If
            Else
                ShowMessage("Wait for connecting server")
            End If
            i = i + 1
        Loop While i <= 19
        Return False
    End Function

    ''' <summary>
    ''' Exceptions from EndConnect, such as a refused connection, are only written to the console;
    ''' Connect learns the outcome from client.Connected.
    ''' </summary>
    Private Shared Sub ConnectCallback(ByVal ar As IAsyncResult)
        ' Retrieve the socket from the state object.  
        Try
            Dim client As Socket = CType(ar.AsyncState, Socket)

            ' Signal that the connection has been made.
            connectDone.Set()
            ' Complete the connection.  
            client.EndConnect(ar)
        Catch e As Exception
            Console.WriteLine(e.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' ASCII encoding turns any non-ASCII character into '?', so the byte count equals the string
    ''' length, which the Content-Length computed in uploadData relies on.
    ''' </summary>
    Private Function SocketSend(ByVal client As Socket, ByVal request As String) As Boolean
        ' Convert the string data to byte data using ASCII encoding.  
        Dim byteData As Byte() = Encoding.ASCII.GetBytes(request)
        ' Begin sending the data to the remote device.  
        sendDone.Reset()
        ' A socket that is no longer connected returns False before anything is queued.
        If Not client.Connected Then Return False
        client.BeginSend(byteData, 0, byteData.Length, 0, New AsyncCallback(AddressOf SendCallback), client)
        ' Polls like Connect: up to 20 waits of 3 seconds each; if sendDone never fires, the loop
        ' ends and False is returned.
        Dim i As Integer = 0
        Do
            If sendDone.WaitOne(3000) Then
                If Not client.Connected Then
                    ShowMessage("Connection has failed")
                    Return False
                Else
                    ShowMessage("Send data completely")
                    Return True
                End If
            Else
                ShowMessage("Wait for sending data")
            End If
            i = i + 1
        Loop While i <= 19
        Return False
    End Function
    Private Shared Sub SendCallback(ByVal ar As IAsyncResult)
        ' Retrieve the socket from the state object.  
        Try
            Dim client As Socket = CType(ar.AsyncState, Socket)

            ' Signal that the request has been sent.  
            sendDone.Set()

            ' Complete sending the data to the remote device.  
            Dim bytesSent As Integer = client.EndSend(ar)
        Catch e As Exception
            Console.WriteLine(e.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Returns the empty string on timeout, on a lost connection, on an exception, or when fewer
    ''' than two characters arrived; uploadData treats any reply without Ok:UDTTG as a failure.
    ''' </summary>
    Private Function SocketReceive(ByVal client As Socket) As String
        Dim response As String = ""

        receiveDone.Reset()

        ' Receive the response from the remote device.  
        Try
            ' Create the state object.  
            Dim state As StateObject = New StateObject()
            ' The state object carries the socket and one StringBuilder, so chained
            ' ReceiveCallback calls all append to the same text.
            state.workSocket = client

            ' Begin receiving the data from the remote device.  
            client.BeginReceive(state.buffer, 0, state.BufferSize, 0, New AsyncCallback(AddressOf ReceiveCallback), state)

            Dim i As Integer = 0
            Do
                If receiveDone.WaitOne(3000) Then
                    If Not client.Connected Then
                        ShowMessage("connection has failed")
                        Exit Do
                    Else
                        If state.sb.Length > 1 Then
                            response = state.sb.ToString()
                        End If
                        ShowMessage("Receive data completely")
                        Exit Do
                    End If
                Else
                    ShowMessage("Wait for receiving data")
                End If
                i = i + 1
            Loop While i <= 19

        Catch e As Exception
            Console.WriteLine(e.ToString())
        End Try
        Return response
    End Function

    Private Shared Sub ReceiveCallback(ByVal ar As IAsyncResult)
        ' Receive the data from the remote device. 
        Try
            ' Retrieve the state object and the client socket 
            ' from the asynchronous state object.  
            Dim state As StateObject = CType(ar.AsyncState, StateObject)
            Dim client As Socket = state.workSocket

            ' Read data from the remote device.  
            Dim bytesRead As Integer = client.EndReceive(ar)

            ' Reads keep chaining until zero bytes arrive or the text accumulated in state.sb holds
            ' Ok:UDTTG.
            If bytesRead > 0 Then
                ' There might be more data, so store the data received so far.  
                state.sb.Append(Encoding.ASCII.GetString(state.buffer, 0, bytesRead))
                ' The marker is searched in the whole accumulated text, so it is found even when
                ' it arrives split across two reads.
                If state.sb.ToString().Contains("Ok:UDTTG") Then
                    receiveDone.Set()
                Else
                    ' Get the rest of the data.  
                    client.BeginReceive(state.buffer, 0, state.BufferSize, 0, New AsyncCallback(AddressOf ReceiveCallback), state)
                End If
            Else
                ' All the data has arrived; put it in response.  
                receiveDone.Set()
            End If
        Catch e As Exception
            Console.WriteLine(e.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Turns a hex string into xByteLength bytes, two characters per byte, and zero-fills the bytes
    ''' past the end of the string; "0A1F" with length 3 gives 0x0A, 0x1F, 0x00. The string must
    ''' have even length, because an odd trailing character makes the last Substring ask for two
    ''' characters where only one remains.
    ''' </summary>
    Private Function ConvValueAsciiToByte(ByVal xAscii As String, ByVal xByteLength As Integer) As Byte()
        Dim xByte(xByteLength - 1) As Byte
        Dim n As Integer
        For k As Integer = 0 To xByteLength - 1
            xByte(k) = 0
            n = (k * 2)
            If n < xAscii.Length Then xByte(k) = CByte("&H" & xAscii.Substring(n, 2))
        Next
        Return xByte
    End Function

    ''' <summary>
    ''' Each byte becomes two upper-case hex digits, so {0x0A, 0xFF} gives "0AFF", the form
    ''' ConvValueAsciiToByte reads back.
    ''' </summary>
    Private Function ConvByteToAscii(ByVal xByte As Byte()) As String
        Dim xAscii As String = ""
        For k As Integer = 0 To xByte.Length - 1
            xAscii = xAscii & xByte(k).ToString("X2")
        Next
        Return xAscii
    End Function

    ''' <summary>
    ''' Shared, so every instance of the form and the shared callbacks signal through the same three
    ''' events; each wrapper resets its event before starting the operation it waits on.
    ''' </summary>
    Private Shared connectDone As New ManualResetEvent(False)
    Private Shared sendDone As New ManualResetEvent(False)
    Private Shared receiveDone As New ManualResetEvent(False)

    ''' <summary>
    ''' Emits one "2" per checked channel, AI boxes first and then DI; with AI1, AI3 and DI2 checked
    ''' the result is "2,2,2". The count must match the tags from trackFromNtag and the values
    ''' encoded per record.
    ''' </summary>
    Private Sub trackFromStatus(ByRef str As String)
        str = ""
        For Each chk As CheckBox In chkAiCtrls
            If chk.Checked Then
                str = str & "2,"
            End If
        Next
        For Each chk As CheckBox In chkDiCtrls
            If chk.Checked Then
                str = str & "2,"
            End If
        Next
        str = str.TrimEnd(",")
    End Sub
    ''' <summary>
    ''' Numbers the channels 1 to 4 for AI and 5 to 6 for DI by array position, counting unchecked
    ''' boxes too, and lists only the checked ones; the same selection as above gives "1,3,6".
    ''' </summary>
    Private Sub trackFromNtag(ByRef str As String)
        Dim i As Integer = 1

        str = ""
        For Each chk As CheckBox In chkAiCtrls
            If chk.Checked Then
                str = str & i.ToString & ","
            End If
            i = i + 1
        Next
        For Each chk As CheckBox In chkDiCtrls
            If chk.Checked Then
                str = str & i.ToString & ","
            End If
            i = i + 1
        Next
        str = str.TrimEnd(",")
    End Sub
    ''' <summary>
    ''' Each checked channel adds 8 because every value is sent as four bytes written as eight hex
    ''' characters; three checked channels give 24.
    ''' </summary>
    Private Function trackGetSize() As Integer
        Dim i As Integer = 0

        For Each chk As CheckBox In Me.chkAiCtrls
            If chk.Checked Then
                i = i + (1 * 8)
            End If
        Next
        For Each chk As CheckBox In Me.chkDiCtrls
            If chk.Checked Then
                i = i + (1 * 8)
            End If
        Next
        Return i
    End Function

    Private chkAiCtrls As CheckBox()
    Private chkDiCtrls As CheckBox()
    Private txtAiNames As TextBox()
    Private numAiPoints As NumericUpDown()
    Private txtDiNames As TextBox()
    Private numDiPoints As NumericUpDown()
    ''' <summary>
    ''' The array order fixes the channel numbering used by trackFromNtag and the order in which
    ''' values are read from each file line; mHwConfig must be set before this runs, or the lookups
    ''' fail.
    ''' </summary>
    Private Sub UploadForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tlsLabel.Text = ""

        chkAiCtrls = New CheckBox() {mHwConfig.MainDisp.chkAi1, mHwConfig.MainDisp.chkAi2, mHwConfig.MainDisp.chkAi3, mHwConfig.MainDisp.chkAi4}
        chkDiCtrls = New CheckBox() {mHwConfig.MainDisp.chkDi1, mHwConfig.MainDisp.chkDi2}
        txtAiNames = New TextBox() {mHwConfig.MainDisp.txtAi1Name, mHwConfig.MainDisp.txtAi2Name, mHwConfig.MainDisp.txtAi3Name, mHwConfig.MainDisp.txtAi4Name}
        numAiPoints = New NumericUpDown() {mHwConfig.MainDisp.numAi1Point, mHwConfig.MainDisp.numAi2Point, mHwConfig.MainDisp.numAi3Point, mHwConfig.MainDisp.numAi4Point}
        txtDiNames = New TextBox() {mHwConfig.MainDisp.txtDi1Name, mHwConfig.MainDisp.txtDi2Name}
        numDiPoints = New NumericUpDown() {mHwConfig.MainDisp.numDi1Point, mHwConfig.MainDisp.numDi2Point}
    End Sub

    ''' <summary>
    ''' Reports through its return value instead of throwing: either the success text or the message
    ''' of whatever exception stopped the upload.
    ''' </summary>
    Private Function uploadData() As String
        Dim xReader As StreamReader = Nothing
        Dim byteData(255) As Byte
        Dim byteData1(255) As Byte
        Dim mRecLength As UShort = 0
        Dim lMsec As UShort
        Dim lSec, lMin, lHrs, lDay, lMon As Byte
        Dim n As Integer
        Dim lSgl As Single
        Dim lRecNums As Integer = 0
        Dim lRecInx As Integer = 0
        Dim lRecRemain As Integer = 0
        Dim lpDestPath As String = My.Computer.FileSystem.CurrentDirectory() & "\temp.bin"

        Dim mSocket As Socket = Nothing
        Dim mResponse As String = ""

        Dim sSerial As String = CType(mHwConfig.MainDisp.BscSystemInfo.DataSource, bcSystemInfo).Serial_Number
        Dim sHost As String = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Remote_Host
        Dim sPort As Integer = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Remote_Port
        Dim sPath As String = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Path
        Dim sGroup As String = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Group_Name
        Dim sKey As String = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Group_Key
        Dim sName As String = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Device_Name
        Dim sTable As String = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Table_Name
        Dim sScript As String = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Script
        ' Leading and trailing slashes are removed because the request line adds its own around
        ' the path.
        sPath = sPath.TrimStart("/")
        sPath = sPath.TrimEnd("/")
        Try
            lRecInx = 0
            ' The file is read twice: once here to count lines, then line by line through one
            ' StreamReader whose position carries over from batch to batch.
            lRecNums = File.ReadAllLines(lpDestPath).Length
            lRecRemain = lRecNums

            Dim sData As String
            Dim sValues As String()
            Dim jsonStr As String = ""
            xReader = New StreamReader(lpDestPath)
            'do while remain data
            Do While True
                ' Each batch holds at most 1000 records and uses its own connection; 2500 lines go
                ' out as 1000, 1000 and 500. An empty file still makes one request with RECNUM=0
                ' and finishes once that reply is accepted.
                If lRecRemain > 1000 Then
                    mRecLength = 1000
                Else
                    mRecLength = lRecRemain
                End If
                mSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                If Not Connect(sHost, sPort, mSocket) Then Throw New Exception("Connect server error!, please check network setting")

                'combine message head
                Dim sHead As String = ""
                Dim sTemp As String = ""
                ' The head is sent as the start of the body; Content-Length counts its characters,
                ' so it is built in full before the header.
                sHead = sHead & "WISSERV=1.0.0" & vbCrLf
                sHead = sHead & "&GROUP=" & sGroup & "," & sKey & vbCrLf
                sHead = sHead & "&DEVICE=CL29_" & sSerial & vbCrLf
                sHead = sHead & "&COMMAND=UDTTG" & vbCrLf
                sHead = sHead & "&DVINFO=MO:CL29,MN:" & sName & ",TB:" & sTable & vbCrLf
                trackFromStatus(sTemp)
                sHead = sHead & "&TAGSTS=" & sTemp & vbCrLf
                trackFromNtag(sTemp)
                sHead = sHead & "&TAGS=" & sTemp & vbCrLf
                sHead = sHead & "&RECNUM=" & mRecLength & vbCrLf
                sHead = sHead & "&DMODE=HEX" & vbCrLf
                sHead = sHead & "&TMODE=DEVICE" & vbCrLf
                sHead = sHead & "&DATA="
                sTemp = ""
                sTemp = sTemp & "POST /" & sPath & "/" & sScript & " HTTP/1.1" & vbCrLf
                sTemp = sTemp & "Accept: */*" & vbCrLf
                sTemp = sTemp & "Content-Type: application/x-www-form-urlencoded" & vbCrLf
                sTemp = sTemp & "Host: " & sHost & ":" & sPort & vbCrLf
                sTemp = sTemp & "Accept-Encoding: none" & vbCrLf
                sTemp = sTemp & "Connection: Keep-Alive" & vbCrLf
                sTemp = sTemp & "Cache-Control: no-cache" & vbCrLf
                ' Each record takes 18 characters: the leading CRLF (2), six two-digit hex fields
                ' for month, day, hour, the fixed "01", minute and second (12), and four hex
                ' digits of milliseconds (4). Each checked value adds 8, so 3 channels and 1000
                ' records give (18 + 24) * 1000 = 42000 plus the head length.
                Dim sLength As Integer = ((18 + trackGetSize()) * mRecLength)
                sLength = sLength + sHead.Length()
                sTemp = sTemp & "Content-Length: " & sLength.ToString & vbCrLf & vbCrLf
                sTemp = sTemp & sHead
                ' The HTTP header and head go out first; the record text follows in later sends on
                ' the same connection.
                If Not SocketSend(mSocket, sTemp) Then Throw New Exception("Connection has failed")
                sTemp = ""
                Do While mRecLength > 0
                    jsonStr = xReader.ReadLine
                    ' Lines are parsed by fixed columns: minutes 0-1, seconds 3-4, milliseconds
                    ' 6-9, hours 11-12, day 14-15, month 17-18, and comma-separated values from 20
                    ' on; the characters between are skipped unchecked. A short or malformed line
                    ' throws and aborts the whole upload.
                    sData = jsonStr.Substring(0, 2)
                    lMin = CByte(sData)
                    sData = jsonStr.Substring(3, 2)
                    lSec = CByte(sData)
                    sData = jsonStr.Substring(6, 4)
                    lMsec = CUShort(sData)
                    sData = jsonStr.Substring(11, 2)
                    lHrs = CByte(sData)
                    sData = jsonStr.Substring(14, 2)
                    lDay = CByte(sData)
                    sData = jsonStr.Substring(17, 2)
                    lMon = CByte(sData)
                    jsonStr = jsonStr.Substring(20)
                    sValues = jsonStr.Split(",")

                    ' Minute 5, second 30, 250 ms, hour 14, day 7 and month 3 give
                    ' "03070E01051E00FA" after the CRLF, 18 characters in all.
                    sTemp = sTemp & vbCrLf
                    sTemp = sTemp & lMon.ToString("X2")
                    sTemp = sTemp & lDay.ToString("X2")
                    sTemp = sTemp & lHrs.ToString("X2")
                    sTemp = sTemp & "01"
                    sTemp = sTemp & lMin.ToString("X2")
                    sTemp = sTemp & lSec.ToString("X2")
                    sTemp = sTemp & lMsec.ToString("X4")

                    n = 0
                    ' n counts only checked channels, so each line must list one value per checked
                    ' channel in AI-then-DI order; an unchecked channel consumes no value.
                    For Each chk As CheckBox In chkAiCtrls
                        If chk.Checked Then
                            lSgl = Single.Parse(sValues(n), Globalization.CultureInfo.InvariantCulture)
                            n = n + 1
                            ' BitConverter returns the float's bytes in machine order,
                            ' little-endian on common hardware, so writing bytes 3 down to 0
                            ' yields big-endian hex; 1.0 becomes "3F800000".
                            byteData1 = BitConverter.GetBytes(lSgl)
                            sTemp = sTemp & byteData1(3).ToString("X2")
                            sTemp = sTemp & byteData1(2).ToString("X2")
                            sTemp = sTemp & byteData1(1).ToString("X2")
                            sTemp = sTemp & byteData1(0).ToString("X2")
                        End If
                    Next
                    For Each chk As CheckBox In chkDiCtrls
                        If chk.Checked Then
                            lSgl = Single.Parse(sValues(n), Globalization.CultureInfo.InvariantCulture)
                            n = n + 1
                            byteData1 = BitConverter.GetBytes(lSgl)
                            sTemp = sTemp & byteData1(3).ToString("X2")
                            sTemp = sTemp & byteData1(2).ToString("X2")
                            sTemp = sTemp & byteData1(1).ToString("X2")
                            sTemp = sTemp & byteData1(0).ToString("X2")
                        End If
                    Next
                    mRecLength = mRecLength - 1
                    lRecRemain = lRecRemain - 1
                    lRecInx = lRecInx + 1
                    ' Record text is flushed in chunks once it passes 1200 characters, which keeps
                    ' each send small; the remainder goes out after the loop.
                    If sTemp.Length > 1200 Then
                        If Not SocketSend(mSocket, sTemp) Then Throw New Exception("Connection has failed")
                        sTemp = ""
                    End If
                Loop
                If sTemp.Length > 0 Then
                    If Not SocketSend(mSocket, sTemp) Then Throw New Exception("Connection has failed")
                    sTemp = ""
                End If
                ' The reply is awaited only after the whole batch is sent, and the socket is
                ' closed before the check, so a batch that fails does not leave it open.
                mResponse = SocketReceive(mSocket)
                mSocket.Close()
                mSocket = Nothing
                ' Every batch must be answered with Ok:UDTTG, or the upload stops here; batches
                ' accepted earlier are not resent.
                If Not mResponse.Contains("Ok:UDTTG") Then Throw New Exception("Upload data error!, please check network setting")
                ' lRecInx counts the records sent across all batches, so this ends the loop after
                ' the last batch.
                If lRecInx >= lRecNums Then
                    xReader.Close()
                    xReader = Nothing
                    If mResponse.Contains("Ok:UDTTG") Then
                        Return "Upload data completely"
                    End If
                    Exit Do
                End If
            Loop
        Catch ex As Exception
            ' The reader and socket are closed on failure so neither is left open.
            If Not IsNothing(xReader) Then xReader.Close()
            If Not IsNothing(mSocket) Then mSocket.Close()
            Return ex.Message
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Prefixes each message with a yyyy/MM/dd HH:mm:ss timestamp and scrolls to the end; Refresh
    ''' repaints at once so the text shows during the blocking waits in the socket wrappers.
    ''' </summary>
    Private Sub ShowMessage(ByVal str As String)
        txtResult.Text &= vbCrLf
        txtResult.Text &= Date.Now.Year.ToString("0000") & "/"
        txtResult.Text &= Date.Now.Month.ToString("00") & "/"
        txtResult.Text &= Date.Now.Day.ToString("00") & " "
        txtResult.Text &= Date.Now.Hour.ToString("00") & ":"
        txtResult.Text &= Date.Now.Minute.ToString("00") & ":"
        txtResult.Text &= Date.Now.Second.ToString("00") & ">> "
        txtResult.Text &= str & vbCrLf

        txtResult.SelectionStart = txtResult.Text.Length
        txtResult.ScrollToCaret()
        Me.Refresh()
    End Sub
End Class

''' <summary>
''' Per-receive state passed through BeginReceive: the socket to read from, the buffer each read
''' fills, and the text accumulated across chained reads.
''' </summary>
Public Class StateObject
    ' Client socket.  
    Public workSocket As Socket = Nothing
    ' Size of receive buffer.  
    Public BufferSize As Integer = 512
    ' Receive buffer.  
    Public buffer(512) As Byte
    ' Received data string.  
    Public sb As New Text.StringBuilder
End Class
