' Uploads the records in temp.bin, found in the current directory, to a server over raw TCP
' sockets, writing each batch as an HTTP POST whose form body carries header fields and
' hex-encoded records. The upload click runs uploadData on the UI thread. For each batch of up to
' 1000 lines, uploadData calls Connect, SocketSend and SocketReceive. Each of these starts an
' asynchronous socket operation and then blocks on a Shared ManualResetEvent that its Shared
' callback sets. UploadForm_Load must run after the CL29 property is set, because it builds the
' checkbox arrays that the tag lists, GetRecordHexLength and the record encoder all walk in the
' same order.
Imports System
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text
Imports System.IO
Imports MELVANEX

Public Class UploadForm
    ' ManualResetEvent instances signal completion.
    Private Shared connectDone As New ManualResetEvent(False)
    Private Shared sendDone As New ManualResetEvent(False)
    Private Shared receiveDone As New ManualResetEvent(False)

    Private mGarveFen As bpGarveFen
    Private mModelConfig As ModelConfig
    ''' <summary>
    ''' Supplies the network settings, serial number and channel controls read in uploadData and
    ''' UploadForm_Load. Assign it through the CL29 property before the form loads.
    ''' </summary>
    Private WithEvents mHwConfig As CL29
    Private _ServerAddress As System.Net.IPAddress
    Private Format_Point() As String = {"F0", "F1", "F2", "F3"}
    ''' <summary>
    ''' Filled in UploadForm_Load in a fixed order, AI1 to AI4 and then DI1 to DI2. That order sets
    ''' the tag numbers and the column order expected in each temp.bin line.
    ''' </summary>
    Private chkAiCtrls As CheckBox()
    Private chkDiCtrls As CheckBox()
    Private txtAiNames As TextBox()
    Private numAiPoints As NumericUpDown()
    Private txtDiNames As TextBox()
    Private numDiPoints As NumericUpDown()

    ''' <summary>
    ''' Stores both references and always returns True.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As bpGarveFen, ByVal xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        Return True
    End Function

    Public Property CL29() As CL29
        Get
            Return mHwConfig
        End Get
        Set(ByVal CL29 As CL29)
            mHwConfig = CL29
        End Set
    End Property

    ''' <summary>
    ''' Makes at most 20 waits of 3 seconds, about one minute in all, shared between waiting on an
    ''' attempt and retrying a failed one. It returns True once a signalled attempt leaves the
    ''' socket connected.
    ''' </summary>
    Private Function Connect(ByVal server As String, ByVal port As Integer, ByRef client As Socket) As Boolean

        Dim count As Integer = 0
        connectDone.Reset()
        client.BeginConnect(server, port, New AsyncCallback(AddressOf ConnectCallback), client)

        Do
            ' The signal only says the attempt finished, so Connected decides between success and
            ' retry.
            If connectDone.WaitOne(3000) Then
                If client.Connected = False Then   '3秒未連線完成, 視為未成功, 初始處理後再重新連線
                    ' A count of 19 marks the last iteration, so a failure here reports and
                    ' returns False instead of starting an attempt that would never be awaited.
                    If count = 19 Then
                        ShowMessage("Connect server fail")
                        Return False
                    End If

                    ' The failed socket is closed and replaced. Because client is ByRef, the
                    ' caller's variable now holds the new socket, which uploadData later sends on
                    ' and closes.
                    client.Close()
                    client = Nothing
                    client = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                    'Client re_try to connect server
                    connectDone.Reset()
                    client.BeginConnect(server, port, New AsyncCallback(AddressOf ConnectCallback), client)
                Else
                    ShowMessage("Connect server completely")
                    Return True
                End If
            Else
                ' A timeout leaves the current attempt running and waits on it again, using up one
                ' of the 20 iterations.
                ShowMessage("Wait for connecting server")
            End If
            count += 1
        Loop While count <= 19
        Return False
    End Function

    ''' <summary>
    ''' Runs on a worker thread, not the UI thread. It logs any EndConnect exception to the console
    ''' instead of rethrowing it.
    ''' </summary>
    Private Shared Sub ConnectCallback(ByVal ar As IAsyncResult)
        Try
            ' Retrieve the socket from the state object.
            Dim client As Socket = CType(ar.AsyncState, Socket)

            ' Complete the connection.
            connectDone.Set()
            client.EndConnect(ar)
        Catch e As Exception
            Console.WriteLine(e.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Returns False at once if the socket is not connected. Otherwise it returns True when the
    ''' callback signals while the socket is still connected, and False after 20 waits of 3 seconds
    ''' with no signal.
    ''' </summary>
    Private Function SocketSend(ByVal client As Socket, ByVal request As String) As Boolean

        ' Encoding.ASCII turns any character outside 0 to 127 into a question mark.
        Dim bytes As Byte() = Encoding.ASCII.GetBytes(request)
        Dim count As Integer = 0

        sendDone.Reset()

        If client.Connected = False Then
            Return False
        End If

        client.BeginSend(bytes, 0, bytes.Length, 0, New AsyncCallback(AddressOf SendCallback), client)

        Do
            If sendDone.WaitOne(3000) Then
                If client.Connected = False Then
                    ShowMessage("Connection has failed")
                    Return False
                Else
                    ShowMessage("Send data completely")
                    Return True
                End If
            Else
                ShowMessage("Wait for sending data")
            End If
            count += 1
        Loop While count <= 19
        Return False
    End Function

    ''' <summary>
    ''' Sets sendDone even when EndSend throws, so SocketSend stops waiting and lets its Connected
    ''' check decide the result.
    ''' </summary>
    Private Shared Sub SendCallback(ByVal ar As IAsyncResult)
        Try
            ' Retrieve the socket from the state object.
            Dim client As Socket = CType(ar.AsyncState, Socket)

            ' Complete sending the data to the remote device.
            client.EndSend(ar)
        Catch e As Exception
            Console.WriteLine(e.ToString())
        End Try

        ' Signal that the send has completed.
        sendDone.Set()
    End Sub

    ''' <summary>
    ''' Returns the accumulated reply text. It returns String.Empty when the connection dropped,
    ''' when the reply was one character or less, or when the 20 waits ran out. uploadData treats
    ''' any reply without Ok:UDTTG as a failed upload.
    ''' </summary>
    Private Function SocketReceive(ByVal client As Socket) As String

        Dim response As String = String.Empty
        receiveDone.Reset()

        Try
            Dim state As New StateObject
            state.workSocket = client

            ' ReceiveCallback keeps re-arming the read and signals when the acknowledgement text
            ' has arrived or a read returns 0 bytes. Otherwise the wait times out after
            ' 20 × 3 seconds.
            client.BeginReceive(state.buffer, 0, state.BufferSize, 0, New AsyncCallback(AddressOf ReceiveCallback), state)

            Dim count As Integer = 0

            Do
                If receiveDone.WaitOne(3000) Then
                    If client.Connected = False Then
                        ShowMessage("connection has failed")
                        Exit Do
                    End If

                    If state.sb.Length > 1 Then
                        response = state.sb.ToString()
                    End If
                    ShowMessage("Receive data completely")
                    Exit Do
                Else
                    ShowMessage("Wait for receiving data")
                End If
                count += 1
            Loop While count <= 19

        Catch e As Exception
            Console.WriteLine(e.ToString())

        End Try

        Return response

    End Function

    ''' <summary>
    ''' Checks the whole accumulated text rather than the latest chunk, so Ok:UDTTG is still found
    ''' when it arrives split across two reads of up to 512 bytes.
    ''' </summary>
    Private Shared Sub ReceiveCallback(ByVal ar As IAsyncResult)
        Try
            Dim state As StateObject = CType(ar.AsyncState, StateObject)
            Dim client As Socket = state.workSocket

            Dim bytesRead As Integer = client.EndReceive(ar)

            If bytesRead > 0 Then
                state.sb.Append(Encoding.ASCII.GetString(state.buffer, 0, bytesRead))

                If state.sb.ToString().Contains("Ok:UDTTG") Then
                    receiveDone.Set()
                Else
                    ' Get the rest of the data.
                    client.BeginReceive(state.buffer, 0, state.BufferSize, 0, New AsyncCallback(AddressOf ReceiveCallback), state)
                End If
            Else
                ' All the data has arrived.
                ' Signal that all bytes have been received.
                receiveDone.Set()
            End If

        Catch e As Exception
            Console.WriteLine(e.ToString())
            ' Signalling on error lets SocketReceive stop waiting early instead of running out its
            ' full minute.
            receiveDone.Set()

        End Try
    End Sub

    ''' <summary>
    ''' Parses pairs of hex digits into xByteLength bytes and pads with zero when the text runs out,
    ''' so "0A1B" with length 3 gives &amp;H0A, &amp;H1B, 0. Text beyond xByteLength pairs is
    ''' ignored, and an odd character count makes the last Substring(xCount, 2) throw.
    ''' </summary>
    Private Function ConvValueAsciiToByte(ByVal xAscii As String, ByVal xByteLength As Integer) As Byte()

        Dim xCount As Integer
        Dim i As Integer
        Dim byteResult As Byte()

        ReDim byteResult(xByteLength - 1)
        For i = 0 To xByteLength - 1
            byteResult(i) = 0
            xCount = i * 2
            If xCount < xAscii.Length Then
                byteResult(i) = CByte("&H" & xAscii.Substring(xCount, 2))
            End If
        Next

        Return byteResult
    End Function

    ''' <summary>
    ''' Each byte becomes two uppercase hex digits, so &amp;H0A, &amp;HFF gives "0AFF" and an empty
    ''' array gives an empty string.
    ''' </summary>
    Private Function ConvByteToAscii(ByVal xByte As Byte()) As String

        Dim xResult As String
        Dim i As Integer

        xResult = ""
        For i = 0 To xByte.Length - 1
            xResult = xResult & xByte(i).ToString("X2")
        Next
        Return xResult
    End Function

    ''' <summary>
    ''' Writes one "2" per checked channel, AI boxes before DI boxes. With Ai1 and Di2 checked, str
    ''' becomes "2,2", and with nothing checked it is empty. Its entry count matches that of
    ''' BuildTagNumberList.
    ''' </summary>
    Private Sub BuildTagStatusList(ByRef str As String)
        Dim aiCtrl As CheckBox
        Dim diCtrl As CheckBox

        str = ""
        For Each aiCtrl In chkAiCtrls
            If aiCtrl.Checked Then
                str = str & "2" & ","
            End If
        Next

        For Each diCtrl In chkDiCtrls
            If diCtrl.Checked Then
                str = str & "2" & ","
            End If
        Next
        str = str.TrimEnd(",")
    End Sub

    ''' <summary>
    ''' Numbers every channel by position, 1 to 4 for AI and 5 to 6 for DI, counting unchecked boxes
    ''' too, but lists only the checked ones. With Ai1 and Di2 checked, str becomes "1,6".
    ''' </summary>
    Private Sub BuildTagNumberList(ByRef str As String)
        Dim aiCtrl As CheckBox
        Dim diCtrl As CheckBox
        Dim num As Integer

        num = 1
        str = ""
        For Each aiCtrl In chkAiCtrls
            If aiCtrl.Checked Then
                str = str & num.ToString & ","
            End If
            num += 1
        Next

        For Each diCtrl In chkDiCtrls
            If diCtrl.Checked Then
                str = str & num.ToString & ","
            End If
            num += 1
        Next
        str = str.TrimEnd(",")
    End Sub

    ''' <summary>
    ''' Each checked channel adds 8 hex characters, the size of one Single written as four hex bytes
    ''' in uploadData. With three channels checked the result is 24.
    ''' </summary>
    Private Function GetRecordHexLength() As Integer
        Dim aiCtrl As CheckBox
        Dim diCtrl As CheckBox
        Dim hexLength As Integer

        hexLength = 0
        For Each aiCtrl In chkAiCtrls
            If aiCtrl.Checked Then
                hexLength = hexLength + Len("FFFFFFFF")
            End If
        Next

        For Each diCtrl In chkDiCtrls
            If diCtrl.Checked Then
                hexLength = hexLength + Len("FFFFFFFF")
            End If
        Next

        GetRecordHexLength = hexLength
    End Function

    ''' <summary>
    ''' Sends temp.bin in batches of at most 1000 lines, each batch on its own connection as one
    ''' HTTP POST, and returns a status message. Exceptions inside the Try are returned as their
    ''' message text. With 2500 lines the batches hold 1000, 1000 and 500 records.
    ''' </summary>
    Private Function uploadData() As String
        Dim uploadFile As StreamReader = Nothing
        Dim client As Socket
        Dim tmpStr As String
        Dim group As String
        Dim serialNumber As String
        Dim address As String
        Dim sentCount As Integer
        Dim port As Integer
        Dim path As String
        Dim accessKey As String
        Dim scriptName As String
        Dim fType As Byte
        Dim fLen As Byte
        Dim tableName As String
        Dim deviceName As String
        Dim response As String
        Dim contentLength As Integer
        Dim tmpSng As Single
        Dim str As String
        Dim recCount As UInt16
        Dim totalRec As Integer
        Dim restNum As Integer
        Dim recDay As Byte
        Dim recMonth As Byte
        Dim recYear As Byte
        Dim seqNum As UInt16
        Dim values() As String
        Dim i As Integer

        Dim allData As String
        Dim floatByte As Byte()
        Dim fname As String

        fname = My.Computer.FileSystem.CurrentDirectory & "\temp.bin"

        client = Nothing
        allData = ""
        ' Settings are read once per upload, so edits on the main form take effect at the next
        ' click.
        serialNumber = mHwConfig.MainDisp.BscSystemInfo.DataSource.Serial_Number
        address = mHwConfig.MainDisp.BscNetworkInfo.DataSource.Remote_Host
        port = mHwConfig.MainDisp.BscNetworkInfo.DataSource.Remote_Port
        path = mHwConfig.MainDisp.BscNetworkInfo.DataSource.Path
        group = mHwConfig.MainDisp.BscNetworkInfo.DataSource.Group_Name
        accessKey = mHwConfig.MainDisp.BscNetworkInfo.DataSource.Group_Key
        deviceName = mHwConfig.MainDisp.BscNetworkInfo.DataSource.Device_Name
        tableName = mHwConfig.MainDisp.BscNetworkInfo.DataSource.Table_Name
        scriptName = mHwConfig.MainDisp.BscNetworkInfo.DataSource.Script

        ' The slashes are trimmed because the request line adds its own slash before and after
        ' path.
        path = path.TrimStart("/")
        path = path.TrimEnd("/")
        Try
            sentCount = 0
            ' The line count fixes totalRec. An empty file sends one request with RECNUM=0 and
            ' then finishes at the sentCount check.
            totalRec = IO.File.ReadAllLines(fname).Length
            restNum = totalRec
            str = ""
            ' Opened once and kept open across batches, so each batch continues from the line
            ' where the previous one stopped.
            uploadFile = New StreamReader(fname)
            Do
                ' recCount is a UInt16, and capping it at 1000 keeps it in range and limits the
                ' size of each POST.
                If restNum > 1000 Then
                    recCount = 1000
                Else
                    recCount = restNum
                End If

                'Connect server
                client = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                ' Connect may swap client for a new socket through its ByRef parameter.
                If Connect(address, port, client) = False Then
                    Throw New Exception("Connect server error!, please check network setting")
                End If
                '----------------Send Header-----------------
                allData = ""
                str = ""
                ' The form fields come one per CRLF-terminated line and end with "&DATA=", so the
                ' records sent afterwards become the value of that field.
                str = str & "WISSERV=1.0.0" & ControlChars.CrLf
                str = str & "&GROUP=" & group & "," & accessKey & ControlChars.CrLf
                str = str & "&DEVICE=CL29_" & serialNumber & ControlChars.CrLf
                str = str & "&COMMAND=UDTTG" & ControlChars.CrLf
                str = str & "&DVINFO=MO:CL29,MN:" & deviceName & ",TB:" & tableName & ControlChars.CrLf
                'Tag status list
                BuildTagStatusList(allData)
                str = str + "&TAGSTS=" & allData & ControlChars.CrLf
                'Tag number list
                BuildTagNumberList(allData)
                str = str + "&TAGS=" & allData & ControlChars.CrLf
                'Record number
                str = str & "&RECNUM=" & CType(recCount, String) & ControlChars.CrLf
                str = str & "&DMODE=HEX" & ControlChars.CrLf
                str = str & "&TMODE=DEVICE" & ControlChars.CrLf

                str = str + "&DATA="


                allData = ""
                allData = allData & "POST /" & path & "/" & scriptName & " HTTP/1.1" & ControlChars.CrLf
                allData = allData & "Accept: */*" & ControlChars.CrLf
                allData = allData & "Content-Type: application/x-www-form-urlencoded" & ControlChars.CrLf
                allData = allData & "Host: " & address & ":" & port & ControlChars.CrLf
                allData = allData & "Accept-Encoding: none" & ControlChars.CrLf
                allData = allData & "Connection: Keep-Alive" & ControlChars.CrLf
                allData = allData & "Cache-Control: no-cache" & ControlChars.CrLf
                ' Each record is 18 characters of fixed fields plus the channel hex: CRLF 2, date
                ' 6, "01" 2, fLen 2, fType 2 and seqNum 4. With three channels checked and 1000
                ' records this gives (18 + 24) × 1000 = 42000, and the length of the field text is
                ' then added.
                contentLength = (18 + GetRecordHexLength()) * recCount

                contentLength = contentLength + str.Length

                ' The blank line ends the HTTP headers. The field text appended next is the start
                ' of the body counted in Content-Length.
                allData = allData & "Content-Length: " + contentLength.ToString() & ControlChars.CrLf & ControlChars.CrLf
                allData = allData + str

                ' Headers and field text go out before any record, so records can be streamed from
                ' the file without building the whole batch in memory.
                If SocketSend(client, allData) = False Then
                    Throw New Exception("Connection has failed")
                End If

                allData = ""
                While recCount > 0
                    str = uploadFile.ReadLine
                    ' Each line has fixed columns separated by one character: fLen at 0-1, fType
                    ' at 3-4, seqNum at 6-9, then recDay, recMonth and recYear at 11, 14 and 17. The
                    ' comma-separated values start at column 20. The fields are decimal text
                    ' converted with CByte and CUShort.
                    tmpStr = str.Substring(0, 2)

                    fLen = CByte(tmpStr)
                    tmpStr = str.Substring(3, 2)
                    fType = CByte(tmpStr)

                    tmpStr = str.Substring(6, 4)
                    seqNum = CUShort(tmpStr)
                    tmpStr = str.Substring(11, 2)
                    recDay = CByte(tmpStr)
                    tmpStr = str.Substring(14, 2)
                    recMonth = CByte(tmpStr)
                    tmpStr = str.Substring(17, 2)
                    recYear = CByte(tmpStr)
                    str = str.Substring(20)
                    values = str.Split(",")

                    ' Each record starts with CRLF, followed by the date as year, month and day in
                    ' two hex digits each. The decimal text "25" becomes "19".
                    allData = allData & ControlChars.CrLf
                    'caculate Time
                    allData = allData + recYear.ToString("X2")
                    allData = allData + recMonth.ToString("X2")
                    allData = allData + recDay.ToString("X2")

                    'Caculate DataType and Status
                    allData = allData & "01"
                    allData = allData + fLen.ToString("X2")
                    allData = allData + fType.ToString("X2")
                    'Caculate Copy number

                    allData = allData + seqNum.ToString("X4")
                    ' i indexes values across both loops, so a line must list values only for
                    ' checked channels, AI before DI. A checked channel with no value makes
                    ' values(i) throw, which ends the upload through the Catch.
                    i = 0
                    For Each ctrlAi As CheckBox In chkAiCtrls
                        If ctrlAi.Checked Then
                            tmpSng = Single.Parse(values(i), Globalization.CultureInfo.InvariantCulture)
                            i = i + 1
                            ' BitConverter returns bytes in machine order. On a little-endian
                            ' host, writing indexes 3 down to 0 produces big-endian hex, so 1.0
                            ' becomes 3F800000.
                            floatByte = BitConverter.GetBytes(tmpSng)
                            allData = allData + floatByte(3).ToString("X2")
                            allData = allData + floatByte(2).ToString("X2")
                            allData = allData + floatByte(1).ToString("X2")
                            allData = allData + floatByte(0).ToString("X2")
                        End If
                    Next

                    For Each ctrlDi As CheckBox In chkDiCtrls
                        If ctrlDi.Checked Then
                            tmpSng = Single.Parse(values(i), Globalization.CultureInfo.InvariantCulture)
                            i = i + 1
                            floatByte = BitConverter.GetBytes(tmpSng)
                            allData = allData + floatByte(3).ToString("X2")
                            allData = allData + floatByte(2).ToString("X2")
                            allData = allData + floatByte(1).ToString("X2")
                            allData = allData + floatByte(0).ToString("X2")
                        End If
                    Next

                    recCount = recCount - 1
                    restNum = restNum - 1
                    sentCount = sentCount + 1

                    ' Record text is sent in chunks once it passes 1200 characters, and the
                    ' remainder is flushed after the loop.
                    If allData.Length > 1200 Then
                        If SocketSend(client, allData) = False Then
                            Throw New Exception("Connection has failed")
                        End If
                        allData = ""
                    End If
                End While

                If allData.Length > 0 Then
                    If SocketSend(client, allData) = False Then
                        Throw New Exception("Connection has failed")
                    End If
                    allData = ""
                End If

                'server response processing
                response = SocketReceive(client)
                client.Close()
                client = Nothing

                If response.Contains("Ok:UDTTG") = False Then
                    Throw New Exception("Upload data error!, please check network setting")
                End If

                ' sentCount counts lines across all batches, so this ends the loop after the last
                ' batch. Otherwise the Do loop starts the next batch on a new connection.
                If sentCount >= totalRec Then
                    uploadFile.Close()
                    uploadFile = Nothing
                    If response.Contains("Ok:UDTTG") Then
                        Return "Upload data completely"
                    Else
                        Exit Do
                    End If
                End If
            Loop
        Catch ex As Exception
            ' Whatever is still open is closed so a failed batch does not leave the file or the
            ' socket open. The message is then handed back for display.
            If IsNothing(uploadFile) = False Then
                uploadFile.Close()
            End If
            If IsNothing(client) = False Then
                client.Close()
            End If
            Return ex.Message
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Uploads the records of temp.bin to the server set on the main form's Network tab and shows
    ''' the result.
    ''' </summary>
    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        btnUpload.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        ' Runs synchronously on the UI thread, so the form shows progress only through the Refresh
        ' in ShowMessage until uploadData returns.
        Dim lResult As String = uploadData()
        ShowMessage(lResult)
        tlsLabel.Text = lResult
        Me.Cursor = Cursors.Default
        btnUpload.Enabled = True
    End Sub

    ''' <summary>
    ''' Adds a line break and then a line of the form "yyyy/MM/dd HH:mm:ss&gt;&gt; message", and
    ''' scrolls to the end. It calls Refresh so the text is drawn while the caller keeps the UI
    ''' thread busy.
    ''' </summary>
    Private Sub ShowMessage(ByVal str As String)

        txtResult.Text = txtResult.Text + ControlChars.CrLf

        txtResult.Text = txtResult.Text + Now.Year.ToString("0000") & "/"
        txtResult.Text = txtResult.Text + Now.Month.ToString("00") & "/"
        txtResult.Text = txtResult.Text + Now.Day.ToString("00") & " "

        txtResult.Text = txtResult.Text + Now.Hour.ToString("00") & ":"
        txtResult.Text = txtResult.Text + Now.Minute.ToString("00") & ":"
        txtResult.Text = txtResult.Text + Now.Second.ToString("00") & ">> "

        txtResult.Text = txtResult.Text + str + ControlChars.CrLf
        txtResult.SelectionStart = txtResult.Text.Length
        txtResult.ScrollToCaret()

        Refresh()

    End Sub

    Private Sub UploadForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Status Bar panel clear

        tlsLabel.Text = ""
        ' These arrays wrap controls owned by MainDisp, so their Checked states at upload time
        ' decide which channels are sent. mHwConfig must be set before the form loads, or these
        ' lines throw.
        chkAiCtrls = New CheckBox() {mHwConfig.MainDisp.chkAi1, mHwConfig.MainDisp.chkAi2, _
                                 mHwConfig.MainDisp.chkAi3, mHwConfig.MainDisp.chkAi4}
        chkDiCtrls = New CheckBox() {mHwConfig.MainDisp.chkDi1, mHwConfig.MainDisp.chkDi2}
        txtAiNames = New TextBox() {mHwConfig.MainDisp.txtAi1Name, mHwConfig.MainDisp.txtAi2Name, _
                                    mHwConfig.MainDisp.txtAi3Name, mHwConfig.MainDisp.txtAi4Name}
        numAiPoints = New NumericUpDown() {mHwConfig.MainDisp.numAi1Point, mHwConfig.MainDisp.numAi2Point, _
                                          mHwConfig.MainDisp.numAi3Point, mHwConfig.MainDisp.numAi4Point}
        txtDiNames = New TextBox() {mHwConfig.MainDisp.txtDi1Name, mHwConfig.MainDisp.txtDi2Name}
        numDiPoints = New NumericUpDown() {mHwConfig.MainDisp.numDi1Point, mHwConfig.MainDisp.numDi2Point}

    End Sub

End Class

' State object for reading client data asynchronously
Public Class StateObject
    ' Client  socket.
    Public workSocket As Socket = Nothing
    ' Size of receive buffer.
    Public BufferSize As Integer = 512
    ' Receive buffer.
    Public buffer(512) As Byte
    ' Received data string.
    Public sb As New StringBuilder
End Class
