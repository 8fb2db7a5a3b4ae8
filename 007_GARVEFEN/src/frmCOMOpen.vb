' Dialog that lists serial ports, probes a range of station numbers on one port to find devices
' that answer, and then registers the ones the user selects. InitData must run first: it binds the
' scan table to the grid and fills the port list. Scan opens a channel and starts a timer that
' probes one station per tick, adding a row to mdtScan for each valid reply. Stop, the end of the
' range or an exception restores the controls and drops the channel. OK opens a new channel, adds
' it to mGarveFen, and creates and reads a hardware config for each selected row.
Imports System.IO.Ports
Imports MELVANEX

Public Class frmCOMOpen
    Private mErrMessage As String
    Public ReadOnly Property ErrMessage() As String
        Get
            ErrMessage = mErrMessage
        End Get
    End Property
    Private mGarveFen As bpGarveFen
    Private mProtocol As New ZaldedorProtocol
    Private mSendBytes() As Byte
    Private mdtCOM As DataTable
    Public mdtScan As DataTable
    Private mFlagStop As Boolean = False
    Private mFromNo As Integer
    Private mToNo As Integer
    ''' <summary>
    ''' Station number probed by the most recent tick; it runs from mFromNo - 1 up to mToNo + 1.
    ''' </summary>
    Private mScaningIndex As Integer
    Public mChannel As bcChannelCOM
    Private mbsc As New BindingSource

    Public Function InitData(ByVal xGarveFen As bpGarveFen) As Boolean
        mGarveFen = xGarveFen
        mdtScan = bcScanSerialHw.CreateTable
        mbsc.DataSource = mdtScan
        With dgv
            .AutoGenerateColumns = False
            .DataSource = mbsc
        End With
        mdtCOM = mGarveFen.CreateCOMPortList()
        If mdtCOM Is Nothing Then
            mErrMessage = mGarveFen.ErrMessage
            Return False
        End If
        Dim xComNameFull As String

        ' Rows are taken in PortName order, and only rows with an empty DeviceName are listed. If
        ' a row throws, for example while PortName is being set, the empty Catch leaves that port
        ' out and moves on.
        For Each dr As DataRow In mdtCOM.Select("", "PortName")
            Try
                If dr("DeviceName").ToString = "" Then
                    xComNameFull = dr("Portname").ToString
                    SerialPort1.PortName = xComNameFull
                    If Not SerialPort1.IsOpen Then
                        cboCOM.Items.Add(xComNameFull)
                    End If
                End If
            Catch ex As Exception

            End Try
        Next
        If cboCOM.Items.Count > 0 Then
            cboCOM.SelectedIndex = 0
        End If
        cboBaudRate.SelectedIndex = 0
        cboDatabits.SelectedIndex = 0
        cboParity.SelectedIndex = 0
        cboStopbit.SelectedIndex = 0
        Return True

    End Function
    Private Sub btnScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScan.Click
        ' Val reads only the leading number, so "12ab" gives 12 and a blank box gives 0. If the
        ' range is reversed it shrinks to one station: From 5 and To 3 scans only station 5.
        mFromNo = CInt(Val(txtFromNo.Text.Trim))
        mToNo = CInt(Val(txtToNo.Text.Trim))
        If mFromNo > mToNo Then
            mToNo = mFromNo
        End If
        mdtScan.Clear()
        mChannel = mGarveFen.CreateChannelCOM(cboCOM.Text, CInt(cboBaudRate.Text))
        If txtTimeOut.Text <> "" Then
            mChannel.ReceiveTimeout = CInt(txtTimeOut.Text)
        End If
        If Not mChannel.Connect Then
            MsgBox(mChannel.ErrMessage)
            Exit Sub
        End If
        mFlagStop = False
        pn1.Enabled = False
        pn2.Enabled = False
        btnScan.Enabled = False
        btnStop.Enabled = True
        btnOk.Enabled = False
        btnCancel.Enabled = False
        ' Set one below the start because each tick increments the index before probing, so the
        ' first tick probes mFromNo.
        mScaningIndex = mFromNo - 1
        tm.Enabled = True
    End Sub

    Private Sub tm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tm.Tick
        ' The timer is off while a station is probed, so a slow reply cannot overlap the next
        ' tick. Only the success path turns it back on.
        tm.Enabled = False
        mScaningIndex += 1

        ' Stop only sets a flag, so the probe that is running finishes first and the next tick
        ' does the cleanup.
        If mFlagStop OrElse mScaningIndex > mToNo Then
            pn1.Enabled = True
            pn2.Enabled = True
            btnScan.Enabled = True
            btnStop.Enabled = False
            btnOk.Enabled = True
            btnCancel.Enabled = True
            If Not mChannel Is Nothing Then
                If mChannel.Connected Then mChannel.Disconnect()
                mChannel = Nothing
            End If
            Exit Sub
        End If
        Try
            ' CByte throws for stations above 255 or below 0. The Catch then reports the error and
            ' ends the scan.
            mSendBytes = mProtocol.EncodeRREG(CByte(mScaningIndex), 0, 64)
            If mChannel.SendMessage(mSendBytes) Then
                Dim xdata() As Byte = mChannel.GetByteData
                ' A failed send or a reply that cannot be decoded just skips this station.
                If mProtocol.Decode(xdata) Then
                    ' MessageData is cut at fixed offsets: 24 characters each for model and name,
                    ' and 16 each for firmware and serial. Characters 40–51 and 68–83 are not
                    ' read. Each length is twice the count passed in.
                    Dim xModel As String = CStr(RegDataUtil.AscDataToValue(MELVANEX.esRegDataType.CHAR_TYPE, 12, mProtocol.MessageData.Substring(0, 24)))
                    Dim xFW As String = CStr(RegDataUtil.AscDataToValue(MELVANEX.esRegDataType.CHAR_TYPE, 8, mProtocol.MessageData.Substring(24, 16)))
                    Dim xSN As String = CStr(RegDataUtil.AscDataToValue(MELVANEX.esRegDataType.CHAR_TYPE, 8, mProtocol.MessageData.Substring(52, 16)))
                    Dim xName As String = CStr(RegDataUtil.AscDataToValue(MELVANEX.esRegDataType.CHAR_TYPE, 12, mProtocol.MessageData.Substring(84, 24)))
                    ' The columns are station, model, firmware, serial, name and selected. The
                    ' last is True, so found devices start out checked.
                    mdtScan.Rows.Add(mScaningIndex, xModel, xFW, xSN, xName, True)
                End If
            End If
            tm.Enabled = True
        Catch ex As Exception
            ' The finish block is repeated here, and the timer stays off, so the scan ends after
            ' the first exception.
            MsgBox(ex.Message)
            pn1.Enabled = True
            pn2.Enabled = True
            btnScan.Enabled = True
            btnStop.Enabled = False
            btnOk.Enabled = True
            btnCancel.Enabled = True
            If Not mChannel Is Nothing Then
                If mChannel.Connected Then mChannel.Disconnect()
                mChannel = Nothing
            End If
        End Try

    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        mFlagStop = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If Not mChannel Is Nothing Then
            If mChannel.Connected Then mChannel.Disconnect()
            mChannel = Nothing
        End If
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim xScanHw As bcScanSerialHw
        ' This channel is separate from the scan channel, which is already gone once scanning
        ' stops. If the timeout box is blank, the dialog closes without setting DialogResult or
        ' adding anything.
        mChannel = mGarveFen.CreateChannelCOM(cboCOM.Text, CInt(cboBaudRate.Text))
        If txtTimeOut.Text = "" Then
            Me.Close()
            Exit Sub
        End If
        mChannel.ReceiveTimeout = CInt(txtTimeOut.Text)
        If Not mChannel.Connect Then
            MsgBox(mChannel.ErrMessage)
            Exit Sub
        End If
        ' The channel is registered before the loop, and each config below is given this same
        ' channel.
        mGarveFen.AddChannel(mChannel)
        xScanHw = New bcScanSerialHw
        Dim xHwConfig As HwConfigBase
        ' Checked rows are handled in StationNo order. A failure to create or read a config is
        ' shown for that row, and the loop continues.
        For Each dr As DataRow In mdtScan.Select("IsSelected=True", "StationNo")
            xScanHw.SourceRow = dr
            ' The config is chosen by model and firmware joined with a hyphen, e.g. model "A" and
            ' firmware "1" give "A-1".
            xHwConfig = mGarveFen.NewHwConfig(xScanHw.Model_Name & "-" & xScanHw.FW_Version)
            If xHwConfig Is Nothing Then
                MsgBox(String.Format("Create StationNo:{0} {1}-{2}  Error: {3}", xScanHw.StationNo, xScanHw.Model_Name, xScanHw.FW_Version, mGarveFen.ErrMessage))
            Else
                xHwConfig.CurrentChannel = mChannel
                xHwConfig.StationNo = CUShort(xScanHw.StationNo)
                If xHwConfig.ReadConfig("") Then
                    mGarveFen.AddHwConfigToList(xHwConfig)
                Else
                    MsgBox(String.Format("StationNo:{0} {1}-{2}  Read Error: {3}", xScanHw.StationNo, xScanHw.Model_Name, xScanHw.FW_Version, xHwConfig.ErrMessage))
                End If
            End If
        Next
        ' OK is returned even if every row failed.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
