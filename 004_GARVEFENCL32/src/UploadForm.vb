' Uploads the records in temp.bin, read from the current directory, to an HTTP server. The server
' address, script path, group, device and table settings come from the data sources on the main
' display of the attached CL32. A button click runs uploadData, which splits the file into batches
' of up to 1000 lines. For each batch it opens a new socket with Connect, sends the request
' headers and form fields with SocketSend, streams the records as hex text, and waits in
' SocketReceive for a reply containing "Ok:UDTTG". Each socket helper follows the same order:
' reset a shared ManualResetEvent, begin the async call, then wait up to 20 times for 3 s for the
' callback to set the event. The channel checkboxes that choose which values go out are taken from
' the CL32 main display when the form loads.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.IO
Imports System.Text
Imports MELVANEX

Public Class UploadForm
    Private mGarveFen As bpGarveFen
    Private mModelConfig As ModelConfig
    ''' <summary>
    ''' Supplies every network setting and channel control that the upload reads, so it must be
    ''' assigned before the form loads.
    ''' </summary>
    Private WithEvents mHwConfig As CL32
    Private _ServerAddress As IPAddress


    Private Format_Point() As String = {"F0", "F1", "F2", "F3"}
    ''' <summary>
    ''' Index order matters: AI channels come first, then DI channels. BuildTagNumberList numbers
    ''' them 1 to 4 and 5 to 6, and the values on each record line must follow the same order.
    ''' </summary>
    Private chkAiCtrls() As CheckBox
    Private chkDiCtrls() As CheckBox
    Private txtAiNames() As TextBox
    Private numAiPoints() As NumericUpDown
    Private txtDiNames() As TextBox
    Private numDiPoints() As NumericUpDown


    ''' <summary>
    ''' These are Shared, so every UploadForm instance uses the same three events. Each helper
    ''' resets its event before starting the matching async call, so a signal left over from an
    ''' earlier call is not mistaken for the current one.
    ''' </summary>
    Private Shared connectDone As New ManualResetEvent(False)
    Private Shared sendDone As New ManualResetEvent(False)
    Private Shared receiveDone As New ManualResetEvent(False)

    Public Sub New()
        InitializeComponent()
        ' The click handler is attached here rather than with a Handles clause, so it is wired
        ' exactly once per form instance.
        AddHandler btnUpload.Click, AddressOf btnUpload_Click
    End Sub

    ''' <summary>
    ''' Only stores the references and always returns True. The upload itself reads its settings
    ''' through mHwConfig, not these fields.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As bpGarveFen, ByVal xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        Return True
    End Function

    Public Property CL32() As CL32
        Set(value As CL32)
            mHwConfig = value
        End Set
        Get
            Return mHwConfig
        End Get
    End Property

    ''' <summary>
    ''' Returns True once a callback has fired and the socket reports Connected. If the callback
    ''' fires while the socket is still unconnected, a fresh socket is created and the connect is
    ''' retried, up to 20 rounds in all. The wait is therefore bounded by about 20 × 3 s = 60 s.
    ''' Because client is ByRef, the caller gets back whichever socket finally connected.
    ''' </summary>
    Private Function Connect(ByVal server As String, ByVal port As Integer, ByRef client As Socket) As Boolean

        ' Connect to a remote device.
        Dim i As Integer


        ' Reset the event, wait for the event singal
        connectDone.Reset()

        ' Create Socket and Connect to remote device.
        client.BeginConnect(server, port, New AsyncCallback(AddressOf ConnectCallback), client)

        ' Wait until the connection is completed.
        For i = 0 To 19
            ' A signalled event means only that the callback ran. It does not mean the connect
            ' succeeded, so Connected is checked next.
            If connectDone.WaitOne(3000) = True Then
                If client.Connected = False Then
                    If i = 19 Then
                        ShowMessage("Connect server fail")
                        Return False
                    Else
                        ' Resend connect request
                        client.Close()
                        ' The failed socket is closed and replaced. The ByRef parameter carries
                        ' the new socket back to uploadData, which later closes it.
                        client = Nothing
                        client = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                        ' Reset the event, wait for the event singal
                        connectDone.Reset()
                        ' Connect to a remote device.
                        client.BeginConnect(server, port, New AsyncCallback(AddressOf ConnectCallback), client)
                    End If
                Else
                    ShowMessage("Connect server completely")
                    Return True
                End If
            Else
                ' On a timeout the same pending connect is waited on again. No new attempt is
                ' started on this branch.
                ShowMessage("Wait for connecting server")
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' Signals connectDone before calling EndConnect. A connect error is caught and written to the
    ''' console, and Connect then finds the socket unconnected.
    ''' </summary>
    Private Shared Sub ConnectCallback(ByVal ar As IAsyncResult)
        Try
            'Retrieve the socket from the state state object
            Dim client As Socket = CType(ar.AsyncState, Socket)

            ' Signal that the connection has completed.
            connectDone.Set()

            ' Complete the connection
            client.EndConnect(ar)
        Catch e As Exception
            Console.WriteLine(e.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Encodes the request as ASCII, so each character is one byte on the wire. Returns False if
    ''' the socket is not connected, or if no completion arrives within 20 waits of 3 s.
    ''' </summary>
    Private Function SocketSend(ByVal client As Socket, ByVal request As String) As Boolean
        Dim BytesArray As Byte()
        Dim i As Integer

        ' Convert the http string to byte array.
        BytesArray = Encoding.ASCII.GetBytes(request)

        ' Reset the event before sending data.
        sendDone.Reset()

        If client.Connected = False Then
            Return False
        End If
        ' Send data to the remote device
        client.BeginSend(BytesArray, 0, BytesArray.Length, SocketFlags.None, New AsyncCallback(AddressOf SendCallback), client)

        ' Waiting for the event of send completely, waiting time is 3000 ms and only try 20 times
        For i = 0 To 19
            If sendDone.WaitOne(3000) = True Then
                If client.Connected = False Then
                    ShowMessage("Connection has failed")
                    Return False
                End If
                ShowMessage("Send data completely")
                Return True
            Else
                ShowMessage("Wait for sending data")
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Sets sendDone after the Try block, so SocketSend is released even when EndSend throws.
    ''' SocketSend then uses Connected to tell success from failure.
    ''' </summary>
    Private Shared Sub SendCallback(ByVal ar As IAsyncResult)
        Try
            'Retrieve the socket from the state object
            Dim client As Socket = CType(ar.AsyncState, Socket)

            ' Complete sending the data to the remote device.
            client.EndSend(ar)
        Catch e As Exception
            Console.WriteLine(e.ToString())
        End Try

        ' Signal that the send has completed
        sendDone.Set()
    End Sub
    ''' <summary>
    ''' Returns the accumulated reply text, or "" if it times out, the connection drops, only one
    ''' character or none arrived, or an exception is logged. uploadData turns an empty result into
    ''' its upload error.
    ''' </summary>
    Private Function SocketReceive(ByVal client As Socket) As String
        Dim li_Delay As Integer
        Dim state As StateObject
        Dim strResult As String

        strResult = ""
        receiveDone.Reset()
        Try
            state = New StateObject

            ' Begin receiving the data from the host
            state.workSocket = client
            ' The buffer array has BufferSize + 1 elements because VB array bounds are upper
            ' indexes, but each read asks for at most BufferSize bytes.
            client.BeginReceive(state.buffer, 0, state.BufferSize, SocketFlags.None, New AsyncCallback(AddressOf ReceiveCallback), state)

            ' Waiting for data
            For li_Delay = 0 To 19
                ' receiveDone is set when the acknowledgement text has arrived or a read returns
                ' 0 bytes. Otherwise the reply is collected until 20 waits of 3 s pass.
                If receiveDone.WaitOne(3000) = True Then
                    If client.Connected = False Then
                        ShowMessage("connection has failed")
                        Exit For
                    Else
                        ' The reply is kept only if it holds more than one character.
                        If state.sb.Length > 1 Then
                            strResult = state.sb.ToString()
                        End If
                        ShowMessage("Receive data completely")
                        Exit For
                    End If
                Else
                    ShowMessage("Wait for receiving data")
                End If
            Next li_Delay

        Catch e As Exception
            Console.WriteLine(e.ToString())
        End Try
        Return strResult
    End Function
    ''' <summary>
    ''' Keeps chaining BeginReceive on the same StateObject, so the StringBuilder grows across
    ''' reads. The chain ends, and receiveDone is set, when the acknowledgement text appears, a read
    ''' returns 0 bytes, or an exception occurs.
    ''' </summary>
    Private Shared Sub ReceiveCallback(ByVal ar As IAsyncResult)

        Dim bytesRead As Integer
        'Retrieve the state object and the Socket from the async state object
        Dim state As StateObject
        Dim client As Socket

        Try
            state = CType(ar.AsyncState, StateObject)
            client = state.workSocket

            ' Write the received bytes to the byte array state.buffer
            bytesRead = client.EndReceive(ar)

            ' Zero bytes means the remote side closed the connection. Any other count keeps the
            ' receive chain going on the same StateObject until the acknowledgement has arrived.
            If bytesRead > 0 Then
                ' Append the text into result string
                state.sb.Append(Encoding.ASCII.GetString(state.buffer, 0, bytesRead))

                ' The whole accumulated text is checked rather than the latest read, so an
                ' acknowledgement split across two reads is still found.
                If state.sb.ToString().Contains("Ok:UDTTG") Then
                    receiveDone.Set()
                Else
                    ' Get the rest of the data.
                    client.BeginReceive(state.buffer, 0, state.BufferSize, SocketFlags.None, New AsyncCallback(AddressOf ReceiveCallback), state)
                End If
            Else
                ' Finish the work, signal the completely event
                receiveDone.Set()
            End If

        Catch e As Exception
            Console.WriteLine(e.ToString())
            receiveDone.Set()
        End Try
    End Sub
    ''' <summary>
    ''' Parses the string as consecutive hex pairs into a fixed-length array, padding with zero
    ''' bytes once the text runs out. For example, "0A1F" with length 3 gives {&amp;H0A, &amp;H1F,
    ''' &amp;H00}.
    ''' </summary>
    Private Function ConvValueAsciiToByte(ByVal xAscii As String, ByVal xByteLength As Integer) As Byte()
        Dim xAry(xByteLength - 1) As Byte
        Dim StrLength As Integer
        Dim i As Integer

        For i = 0 To xByteLength - 1
            xAry(i) = &H0
            StrLength = i * 2
            If StrLength < xAscii.Length Then
                xAry(i) = CByte("&H" & xAscii.Substring(StrLength, 2))
            End If
        Next i
        Return xAry
    End Function
    ''' <summary>
    ''' The inverse of the pair parsing above. Each byte becomes two upper-case hex digits, so
    ''' {&amp;H0A, &amp;HFF} gives "0AFF".
    ''' </summary>
    Private Function ConvByteToAscii(ByVal xByte() As Byte) As String
        Dim strTmp As String

        strTmp = ""
        For i = 0 To xByte.Length - 1
            strTmp = strTmp & xByte(i).ToString("X2")
        Next i
        ConvByteToAscii = strTmp
    End Function

    ''' <summary>
    ''' Emits one "2" per checked channel, so TAGSTS has as many entries as TAGS. For example, three
    ''' checked channels give "2,2,2".
    ''' </summary>
    Private Sub BuildTagStatusList(ByRef str As String)
        str = ""
        For Each chk In chkAiCtrls
            If chk.Checked Then
                str = str + "2,"
            End If
        Next
        For Each chk In chkDiCtrls
            If chk.Checked Then
                str = str + "2,"
            End If
        Next
        str = str.TrimEnd(","c)
    End Sub

    ''' <summary>
    ''' The counter moves forward for every channel, checked or not, so the numbers keep each
    ''' channel's fixed position. For example, with AI1, AI3 and DI2 checked this gives "1,3,6".
    ''' </summary>
    Private Sub BuildTagNumberList(ByRef str As String)
        Dim i As Integer
        i = 1
        str = ""
        For Each chk In chkAiCtrls
            If chk.Checked Then
                str = str + i.ToString + ","
            End If
            i = i + 1
        Next
        For Each chk In chkDiCtrls
            If chk.Checked Then
                str = str + i.ToString + ","
            End If
            i = i + 1
        Next
        str = str.TrimEnd(","c)
    End Sub

    ''' <summary>
    ''' Each checked channel adds 8, because one Single is sent as 4 bytes written as 8 hex
    ''' characters.
    ''' </summary>
    Private Function GetRecordHexLength() As Integer
        Dim tmp As Integer
        tmp = 0
        For Each chk In chkAiCtrls
            If chk.Checked Then
                tmp = tmp + 8
            End If
        Next
        For Each chk In chkDiCtrls
            If chk.Checked Then
                tmp = tmp + 8
            End If
        Next
        GetRecordHexLength = tmp
    End Function
    ''' <summary>
    ''' Returns a status text, not an exception: "Upload data completely" on success, otherwise the
    ''' message of whatever failed. It runs on the UI thread, so the form is blocked while the
    ''' socket waits run.
    ''' </summary>
    Private Function uploadData() As String

        Dim recordReader As StreamReader = Nothing
        Dim buff() As Byte
        Dim li_RecCount As UShort = 0
        Dim li_IdCtrl As UShort
        Dim li_Invalid As Byte
        Dim li_Type As Byte
        Dim li_DD As Byte
        Dim li_MM As Byte
        Dim li_YY As Byte
        Dim i As Integer
        Dim recordTotal As Integer = 0
        Dim recordsSent As Integer = 0
        Dim recordsLeft As Integer = 0
        ' Each line of this file is one record: two-digit type, invalid flag, four-digit id, day,
        ' month and year at fixed columns, then comma-separated channel values from column 20.
        Dim fileName As String = My.Computer.FileSystem.CurrentDirectory & "\temp.bin"
        Dim Wissock As Socket = Nothing

        Dim ResultString As String = ""
        Dim str As String
        Dim StrGroupName As String
        Dim StrScript As String
        Dim StrDeviceName As String
        Dim StrTableName As String
        Dim StrGroupKey As String
        Dim HttpHost As String
        Dim HttpPort As Integer
        Dim HttpScriptPath As String
        Dim StrSerialNumber As String
        Dim RequestLength As Integer

        Dim column As String
        Dim values() As String

        ' The host, port, path, group, device, table and script values come from the bound data
        ' sources on the CL32 main display.
        StrSerialNumber = CType(mHwConfig.MainDisp.BscSystemInfo.DataSource, bcSystemInfo).Serial_Number
        HttpHost = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Remote_Host
        HttpPort = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Remote_Port
        HttpScriptPath = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Path
        StrGroupName = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Group_Name
        StrGroupKey = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Group_Key
        StrDeviceName = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Device_Name
        StrTableName = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Table_Name
        StrScript = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Script

        ' Delete the first '/' char of Path
        HttpScriptPath = HttpScriptPath.TrimStart("/"c)

        ' Delete the lass '/' char
        HttpScriptPath = HttpScriptPath.TrimEnd("/"c)

        Try
            recordsSent = 0
            ' The file is read once just to count lines. A second sequential reader then feeds the
            ' batches.
            recordTotal = System.IO.File.ReadAllLines(fileName).Length
            recordsLeft = recordTotal
            recordReader = New StreamReader(fileName)

            Do
                ' Each batch holds at most 1000 records. For example, 2500 lines give batches of
                ' 1000, 1000 and 500, each on its own connection with its own acknowledgement. An
                ' empty file still sends one request with RECNUM=0 and then leaves the loop.
                If recordsLeft > 1000 Then
                    li_RecCount = 1000
                Else
                    li_RecCount = CUShort(recordsLeft)
                End If

                ' Create a socket object
                Wissock = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)

                ' Connect to remote device
                If Connect(HttpHost, HttpPort, Wissock) = False Then
                    Throw New System.Exception("Connect server error!, please check network setting")
                End If

                ' Prepare wissock Request str
                Dim RequestStr As String = ""
                Dim postData As String = ""
                ' These form fields end with "&DATA=". The record lines follow immediately in
                ' later sends, within the same Content-Length.
                postData += "WISSERV=1.0.0" + vbNewLine
                postData += "&GROUP=" + StrGroupName + "," + StrGroupKey + vbNewLine
                postData += "&DEVICE=CL29_" + StrSerialNumber + vbNewLine
                postData += "&COMMAND=UDTTG" + vbNewLine

                postData += "&DVINFO=MO:CL29,MN:" + StrDeviceName + "," + "TB:" + StrTableName + vbNewLine            'Insert Machine name and table name

                BuildTagStatusList(RequestStr)
                postData += "&TAGSTS=" + RequestStr + vbNewLine

                BuildTagNumberList(RequestStr)
                postData += "&TAGS=" + RequestStr + vbNewLine

                postData += "&RECNUM=" + CUInt(li_RecCount).ToString + vbNewLine
                postData += "&DMODE=HEX" + vbNewLine
                postData += "&TMODE=DEVICE" + vbNewLine
                postData += "&DATA="

                RequestStr = ""
                RequestStr = RequestStr & "POST /" & HttpScriptPath & "/" & StrScript & " HTTP/1.1" & vbNewLine
                RequestStr = RequestStr & "Accept: */*" & vbNewLine
                RequestStr = RequestStr & "Content-Type: application/x-www-form-urlencoded" & vbNewLine
                RequestStr = RequestStr & "Host: " & HttpHost & ":" & HttpPort & vbNewLine

                RequestStr = RequestStr & "Accept-Encoding: none" & vbNewLine
                RequestStr = RequestStr & "Connection: Keep-Alive" & vbNewLine
                RequestStr = RequestStr & "Cache-Control: no-cache" & vbNewLine

                ' Each record line is a 2-character newline plus 16 header hex characters (date 6,
                ' "01" 2, type 2, invalid 2, id 4), which gives the 18, plus 8 per checked
                ' channel. For example, 3 checked channels and 1000 records give (18 + 24) × 1000
                ' = 42000, plus the form-field length.
                RequestLength = (18 + GetRecordHexLength) * li_RecCount
                RequestLength = RequestLength + postData.Length
                RequestStr = RequestStr & "Content-Length: " & RequestLength.ToString & vbNewLine & vbNewLine

                RequestStr = RequestStr & postData

                ' Send wissock Request str
                If SocketSend(Wissock, RequestStr) = False Then
                    Throw New System.Exception("Connection has failed")
                End If

                ' Clear the Request string
                RequestStr = ""

                ' Convert each record of the file to hex data
                While li_RecCount > 0
                    ' CByte and CUShort read each column as decimal text, which is then written
                    ' back as hex. For example, day "12" becomes "0C".
                    str = recordReader.ReadLine()
                    column = str.Substring(0, 2)
                    li_Type = CByte(column)
                    column = str.Substring(3, 2)
                    li_Invalid = CByte(column)
                    column = str.Substring(6, 4)
                    li_IdCtrl = CUShort(column)
                    column = str.Substring(11, 2)
                    li_DD = CByte(column)
                    column = str.Substring(14, 2)
                    li_MM = CByte(column)
                    column = str.Substring(17, 2)
                    li_YY = CByte(column)
                    values = str.Substring(20).Split(","c)

                    RequestStr += vbNewLine
                    RequestStr += li_YY.ToString("X2")
                    RequestStr += li_MM.ToString("X2")
                    RequestStr += li_DD.ToString("X2")
                    RequestStr += "01"
                    RequestStr += li_Type.ToString("X2")
                    RequestStr += li_Invalid.ToString("X2")
                    RequestStr += li_IdCtrl.ToString("X4")

                    i = 0
                    For Each chk In chkAiCtrls
                        If chk.Checked Then
                            ' i counts only checked channels, so the line's values must hold the
                            ' checked channels in AI-then-DI order. This is the same order used by
                            ' BuildTagNumberList and GetRecordHexLength.
                            Dim AiValue As Single = Single.Parse(values(i), Globalization.CultureInfo.InvariantCulture)
                            i = i + 1
                            ' BitConverter gives the host byte order, which is little-endian on
                            ' common hardware. Writing the bytes from index 3 down to index 0
                            ' gives big-endian hex, so 1.0 becomes "3F800000".
                            buff = BitConverter.GetBytes(AiValue)
                            RequestStr += buff(3).ToString("X2")
                            RequestStr += buff(2).ToString("X2")
                            RequestStr += buff(1).ToString("X2")
                            RequestStr += buff(0).ToString("X2")
                        End If
                    Next
                    For Each chk In chkDiCtrls
                        If chk.Checked Then
                            Dim DiValue As Single = Single.Parse(values(i), Globalization.CultureInfo.InvariantCulture)
                            i = i + 1
                            buff = BitConverter.GetBytes(DiValue)
                            RequestStr += buff(3).ToString("X2")
                            RequestStr += buff(2).ToString("X2")
                            RequestStr += buff(1).ToString("X2")
                            RequestStr += buff(0).ToString("X2")
                        End If
                    Next

                    li_RecCount = CUShort(li_RecCount - 1)
                    recordsLeft = recordsLeft - 1
                    recordsSent = recordsSent + 1

                    ' Records are sent in pieces of just over 1200 characters instead of building
                    ' the whole body first. This keeps the string small, and each piece waits for
                    ' its own send completion.
                    If RequestStr.Length > 1200 Then
                        ' Send wissock Request str
                        If SocketSend(Wissock, RequestStr) = False Then
                            Throw New System.Exception("Connection has failed")
                        End If
                        RequestStr = ""
                    End If
                End While

                ' Sends whatever remains after the last full piece, so the body matches the
                ' Content-Length announced for this batch.
                If RequestStr.Length > 0 Then
                    ' Send wissock Request str
                    If SocketSend(Wissock, RequestStr) = False Then
                        Throw New System.Exception("Connection has failed")
                    End If
                    RequestStr = ""
                End If

                ' Wait for receiving data
                ResultString = SocketReceive(Wissock)

                ' Disconnect
                Wissock.Close()
                Wissock = Nothing

                ' Check the ResultString correct.
                If ResultString.Contains("Ok:UDTTG") = False Then
                    ' Any batch without the acknowledgement stops the whole upload. Batches
                    ' already sent are not sent again.
                    Throw New System.Exception("Upload data error!, please check network setting")
                End If
            Loop While recordsSent < recordTotal
            recordReader.Close()
            recordReader = Nothing

            If ResultString.Contains("Ok:UDTTG") Then
                Return "Upload data completely"
            End If
        Catch ex As Exception
            ' Either resource may still be open when the failure happens, so each one is closed
            ' only if it exists.
            If IsNothing(recordReader) = False Then
                recordReader.Close()
            End If
            If IsNothing(Wissock) = False Then
                Wissock.Close()
            End If
            Return ex.Message
        End Try

        Return ""
    End Function
    ''' <summary>
    ''' Uploads the records of temp.bin to the server set on the main form's Network tab and shows
    ''' the result. Joined to btnUpload in New.
    ''' </summary>
    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The button is disabled while the upload blocks the UI thread, which prevents a second
        ' click from starting an overlapping upload on the shared events.
        btnUpload.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Dim lResult As String = uploadData()
        ShowMessage(lResult)
        tlsLabel.Text = lResult
        Me.Cursor = Cursors.Default
        btnUpload.Enabled = True
    End Sub
    ''' <summary>
    ''' Appends a timestamped line to the result log and scrolls to it.
    ''' </summary>
    Private Sub ShowMessage(ByVal str As String)
        txtResult.Text = txtResult.Text + vbNewLine
        txtResult.Text = txtResult.Text + DateTime.Now.Year.ToString("0000") + "/"
        txtResult.Text = txtResult.Text + DateTime.Now.Month.ToString("00") + "/"
        txtResult.Text = txtResult.Text + DateTime.Now.Day.ToString("00") + " "
        txtResult.Text = txtResult.Text + DateTime.Now.Hour.ToString("00") + ":"
        txtResult.Text = txtResult.Text + DateTime.Now.Minute.ToString("00") + ":"
        txtResult.Text = txtResult.Text + DateTime.Now.Second.ToString("00") + ">> "
        txtResult.Text = txtResult.Text + str + vbNewLine
        txtResult.SelectionStart = txtResult.Text.Length
        txtResult.ScrollToCaret()
        ' Refresh paints right away, because the UI thread is busy in socket waits and would not
        ' otherwise redraw between messages.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' CL32 must be set before the form loads, because the channel controls come from its MainDisp.
    ''' </summary>
    Private Sub UploadForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        tlsLabel.Text = ""
        ' Init data
        chkAiCtrls = {mHwConfig.MainDisp.chkAi1, mHwConfig.MainDisp.chkAi2, mHwConfig.MainDisp.chkAi3, mHwConfig.MainDisp.chkAi4}
        ' These arrays point at the main display's live controls, so the checked state is read at
        ' upload time, not copied here.
        chkDiCtrls = {mHwConfig.MainDisp.chkDi1, mHwConfig.MainDisp.chkDi2}
        txtAiNames = {mHwConfig.MainDisp.txtAi1Name, mHwConfig.MainDisp.txtAi2Name, mHwConfig.MainDisp.txtAi3Name, mHwConfig.MainDisp.txtAi4Name}
        numAiPoints = {mHwConfig.MainDisp.numAi1Point, mHwConfig.MainDisp.numAi2Point, mHwConfig.MainDisp.numAi3Point, mHwConfig.MainDisp.numAi4Point}
        txtDiNames = {mHwConfig.MainDisp.txtDi1Name, mHwConfig.MainDisp.txtDi2Name}
        numDiPoints = {mHwConfig.MainDisp.numDi1Point, mHwConfig.MainDisp.numDi2Point}
    End Sub

End Class

''' <summary>
''' Holds the state for one receive chain: the socket, a buffer reused for every read, and the
''' StringBuilder that collects all the text received.
''' </summary>
Public Class StateObject
    ' Client socket.
    Public workSocket As Socket = Nothing
    ' Size of receive buffer.
    Public BufferSize As Integer = 512
    ' Receive buffer.
    Public buffer() As Byte = New [Byte](BufferSize) {}
    ' Received data string.
    Public sb As New StringBuilder
End Class
