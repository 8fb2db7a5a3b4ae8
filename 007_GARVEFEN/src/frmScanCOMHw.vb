' Scans serial ports for devices that answer a fixed register-read request, and lets the user add
' the devices found. InitData fills the port list and binds an empty scan table to the grid.
' btnStart_Click builds one scan row per checked port and baud rate, and each timer tick advances
' the current row: it sends the request, waits for a reply ending in a carriage return, then
' records the decoded identity fields. ScanState in each row holds progress: 0 not tried, 1
' request sent, 2 answered, -1 failed or timed out. btnOK_Click turns the selected rows into
' hardware configurations on the bpGarveFen object passed to InitData.
Imports MELVANEX
Imports System.IO.Ports
Public Class frmScanCOMHw

    Private mErrMessage As String
    Public ReadOnly Property ErrMessage As String
        Get
            Return mErrMessage

        End Get
    End Property
    Private mGarveFen As bpGarveFen

    Private mProtocol As ZaldedorProtocol
    ''' <summary>
    ''' Built once in InitData and re-sent unchanged to every port and baud rate combination, so
    ''' InitData must run before a scan starts.
    ''' </summary>
    Private mSendBytes() As Byte
    Private mdtCOM As DataTable
    Private mdtScan As DataTable
    Private mFlagStop As Boolean
    ''' <summary>
    ''' Position in mdtScan of the row being handled; a row's ScanState stops changing once this
    ''' moves past it.
    ''' </summary>
    Private mScaningIndex As Integer
    Private mComScaning As bcScaningHw
    Private mbsc As BindingSource
    ''' <summary>
    ''' Milliseconds a port may stay silent after the request before its row is marked -1.
    ''' </summary>
    Private mTimeOut As Integer
    ''' <summary>
    ''' Collects text across ticks because a reply can arrive in pieces; emptied before each port is
    ''' opened.
    ''' </summary>
    Private mReadBuffer As String
    Public Sub New()
        mProtocol = New ZaldedorProtocol
        mFlagStop = False
        mComScaning = New bcScaningHw
        mTimeOut = 1000

        InitializeComponent()
    End Sub
    Public Function InitData(xGarveFen As bpGarveFen) As Boolean
        mGarveFen = xGarveFen
        mSendBytes = mProtocol.EncodeRREG(255, 0, 64)
        mdtScan = bcScaningHw.CreateTable_ScaningHw
        mbsc = New BindingSource
        With mbsc
            .DataSource = mdtScan
            .Sort = "ComName, Baudrate, Model_Name,FW_version,Serial_no,Module_name"
            ' Hides untried (0) and failed (-1) rows while scanning; tm_Tick narrows this to
            ' answered rows when the scan ends.
            .Filter = "ScanState >0 "
        End With
        With dgv
            .AutoGenerateColumns = False
            .DataSource = mbsc

        End With
        For Each xStr As String In SerialPort.GetPortNames

            ' Any exception from the assignment leaves that port out of the list without notice.
            Try
                SerialPort1.PortName = xStr
                If Not SerialPort1.IsOpen Then
                    lstCOM.Items.Add(xStr)
                End If

            Catch ex As Exception
               
            End Try

        Next
        Return True
    End Function
    Public Function CreateCOMPortList() As Boolean
        Try
            Dim xTable = New DataTable
            Dim xCols = xTable.Columns
            xCols.Add("PortName", GetType(String))
            xCols.Add("PortType", GetType(String))
            xCols.Add("DeviceName", GetType(String))
            xTable.PrimaryKey = New DataColumn() {xTable.Columns("PortName")}


            Dim xSerialCOMM = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("HARDWARE\DEVICEMAP\SERIALCOMM")
            Dim xPortName As String

            ' The value data is taken as the port name and the value name as PortType; a port
            ' listed twice breaks the PrimaryKey and lands in the catch.
            For Each xValueName As String In xSerialCOMM.GetValueNames
                If xValueName <> "(default)" Then
                    xPortName = xSerialCOMM.GetValue(xValueName)

                    xTable.Rows.Add(xPortName, xValueName, "")

                End If
            Next
            xSerialCOMM.Close()
            Dim xCOMTable As New DataTable
            Dim xColsCOM = xCOMTable.Columns
            xColsCOM.Add("DeviceName", GetType(String))
            xColsCOM.Add("COMPORT", GetType(String))
            ' Each instance under this key whose Device Parameters PortName matches a listed port
            ' gives that row its DeviceName; instances with no match are ignored.
            Dim xUsbKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Enum\USB\VID_0000&PID_3210")
            Dim xCOMKey As Microsoft.Win32.RegistryKey
            Dim xPortRow As DataRow
            Dim xUsbPortName As String
            For Each xInstanceName As String In xUsbKey.GetSubKeyNames
                xCOMKey = xUsbKey.OpenSubKey(xInstanceName & "\Device Parameters")
                xUsbPortName = xCOMKey.GetValue("PortName")
                xPortRow = xTable.Rows.Find(xUsbPortName)
                If Not xPortRow Is Nothing Then
                    xPortRow("DeviceName") = xInstanceName
                End If
                xCOMKey.Close()

            Next
            xUsbKey.Close()
            mdtCOM = xTable
            Return True
        Catch ex As Exception
            mErrMessage = ex.Message


            Return False

        End Try
    End Function

    Private Sub btnStart_Click(sender As System.Object, e As System.EventArgs) Handles btnStart.Click
        mdtScan = bcScaningHw.CreateTable_ScaningHw
        Dim xCom As String
        For Each xObj As Object In lstCOM.CheckedItems
            xCom = xObj
            For Each xBand As String In lstBaudrate.CheckedItems

                ' For example, COM3 with 9600 checked gives the row ("COM39600", "COM3", 9600, 0),
                ' starting as untried.
                mdtScan.Rows.Add(xCom & xBand, xCom, CInt(xBand), 0)
            Next
            
        Next
        mbsc.DataSource = mdtScan
        mScaningIndex = 0
        mFlagStop = False
        btnStart.Enabled = False
        btnStop.Enabled = True
        dgv.Enabled = False
        btnOK.Enabled = False
        mbsc.Filter = "ScanState>0"
        ' Called directly so the first combination is opened at once instead of after the first
        ' timer interval.
        tm_Tick(tm, Nothing)
        tm.Enabled = True
    End Sub

    Private Sub tm_Tick(sender As System.Object, e As System.EventArgs) Handles tm.Tick
        ' Ends the scan either on Stop or after the last row; from here on the grid shows only
        ' rows with state 2.
        If mFlagStop OrElse (mScaningIndex >= mdtScan.Rows.Count) Then
            btnStart.Enabled = True
            btnStop.Enabled = False
            btnOK.Enabled = True
            dgv.Enabled = True
            tm.Enabled = False
            If SerialPort1.IsOpen Then SerialPort1.Close()

            mbsc.Filter = "ScanState>1"
            mbsc.ResetBindings(False)
            Exit Sub

        End If

        mComScaning.SourceRow = mdtScan.Rows(mScaningIndex)
        ' An untried row closes the previous port, opens this one at 8 data bits, no parity, one
        ' stop bit, and sends the request; a failed open or write marks -1 and moves on. The tick
        ' then ends, and later ticks wait for the reply.
        If mComScaning.ScanState = 0 Then
            If SerialPort1.IsOpen Then
                SerialPort1.Close()
            End If
            With SerialPort1
                .PortName = mComScaning.ComName
                .BaudRate = mComScaning.Baudrate
                .DataBits = 8
                .Parity = Parity.None
                .StopBits = StopBits.One

                Try

                    mReadBuffer = ""
                    .Open()
                    .Write(mSendBytes, 0, mSendBytes.Count)

                    With mComScaning
                        .ScanState = 1
                        .ScanTime = Now
                    End With
                Catch ex As Exception
                    mComScaning.ScanState = -1
                    mScaningIndex += 1
                End Try
            End With

            mbsc.ResetBindings(False)
            Exit Sub

        End If
        If SerialPort1.BytesToRead <= 0 Then
            ' For example, with mTimeOut at 1000, a port still silent 1.2 seconds after ScanTime
            ' is marked -1 on the next tick.
            If (Now - mComScaning.ScanTime).TotalMilliseconds > mTimeOut Then
                mComScaning.ScanState = -1
                mScaningIndex += 1
            End If
            Exit Sub
        End If
        mReadBuffer &= SerialPort1.ReadExisting
        ' A reply counts as complete only once a carriage return has arrived; partial text waits
        ' for later ticks.
        If mReadBuffer.IndexOf(vbCr) < 0 Then Exit Sub
        Dim xBuffer() As Byte
        xBuffer = System.Text.Encoding.ASCII.GetBytes(mReadBuffer)

        ' A reply that fails to decode is treated like a timeout.
        If Not mProtocol.Decode(xBuffer) Then
            mComScaning.ScanState = -1
            mScaningIndex += 1


            Exit Sub

        End If

        With mComScaning
            .ScanState = 2
            ' Fields come from fixed offsets in MessageData: 24 characters at 0, 16 at 24, 16 at
            ' 52 and 24 at 84, each passed with half its length as the count.
            .Model_Name = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 12, mProtocol.MessageData.Substring(0, 24))
            .FW_Version = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 8, mProtocol.MessageData.Substring(24, 16))

            .Serial_no = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 8, mProtocol.MessageData.Substring(52, 16))
            .Module_Name = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 12, mProtocol.MessageData.Substring(84, 24))
            mScaningIndex += 1
        End With

        mbsc.ResetBindings(False)
    End Sub

    Private Sub btnStop_Click(sender As System.Object, e As System.EventArgs) Handles btnStop.Click
        ' Only sets the flag; the next tick restores the buttons and closes the port.
        mFlagStop = True
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        Dim xComADD As New bcScaningHw
        ' Rows are processed in Model_Name order and ScanState is not checked here. A row whose
        ' configuration, connection or ReadConfig fails shows a message and is skipped, so only
        ' rows passing all three steps are added.
        For Each xRow As DataRow In mdtScan.Select("IsSelected=True", "Model_Name")
            xComADD.SourceRow = xRow
            Dim xHw As HwConfigBase = mGarveFen.CreateHwConfig(xComADD.Model_Name & "-" & xComADD.FW_Version)
            If xHw Is Nothing Then
                MsgBox(mGarveFen.ErrMessage)
                Continue For
            End If
            Dim xCC = mGarveFen.CreateChannelCOM(xComADD.ComName, xComADD.Baudrate)

            If Not xCC.Connect Then
                MsgBox(xCC.COMPort.PortName & vbCrLf & xCC.ErrMessage)
                Continue For
            End If
            xHw.CurrentChannel = xCC
            If Not xHw.ReadConfig("") Then
                MsgBox(xHw.Model_ID & vbCrLf & xHw.ErrMessage)
                Continue For
            End If
            mGarveFen.AddHwConfigToList(xHw)
        Next

        ' Closes whether or not any row was added.
        Me.Close()
    End Sub

    Private Sub frmScanCOMHw_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
