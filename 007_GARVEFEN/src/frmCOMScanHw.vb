' Scans a range of station numbers over one serial channel to discover attached hardware, then
' lets the user register the selected units. InitData must run first: it binds the scan table to
' the grid and records the stations already configured on this channel. Scan connects the channel
' and starts a timer, and each tick probes one station and re-arms the timer until the range ends
' or Stop is pressed. OK builds, reads and adds a config for each selected row, while Cancel
' disconnects the channel.
Imports MELVANEX
Public Class frmCOMScanHw

#Region " Property "
    Private mErrMessage As String
    Public ReadOnly Property ErrMessage() As String
        Get
            Return mErrMessage
        End Get
    End Property

#End Region 'Property

    Private mGarveFen As bpGarveFen
    Private mProtocol As New ZaldedorProtocol
    Private mSendBytes() As Byte

    Private mdtConfig As DataTable
    Public mdtScan As DataTable

    Public Function InitData(ByVal xGarveFen As bpGarveFen, ByVal xChannel As bcChannelCOM) As Boolean
        mGarveFen = xGarveFen
        mdtScan = bcScanSerialHw.CreateTable
        mbsc.DataSource = mdtScan
        With dgv
            .AutoGenerateColumns = False
            .DataSource = mbsc
        End With

        mChannel = xChannel
        lblChName.Text = mChannel.Name

        ' Same schema as the scan table; tm_Tick looks stations up in it with Rows.Find so that
        ' stations already configured on this channel are not probed again.
        mdtConfig = bcScanSerialHw.CreateTable
        For Each xHwConfig As HwConfigBase In mGarveFen.HwConfigs
            If xHwConfig.CurrentChannel Is mChannel Then
                mdtConfig.Rows.Add(xHwConfig.StationNo, xHwConfig.Model_Name, xHwConfig.FW_Version, _
                                   xHwConfig.Serial_Number, xHwConfig.Module_name, False)
            End If
        Next
        Return True

    End Function
    Private mFlagStop As Boolean = False
    Private mFromNo, mToNo As Integer
    Private mScaningIndex As Integer

    Public mChannel As bcChannelCOM
    Private mbsc As New BindingSource

    Private Sub btnScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScan.Click
        ' Val gives 0 for non-numeric text. If From exceeds To, the range shrinks to the From
        ' station alone, so From 5 and To 3 scans only station 5.
        mFromNo = Val(txtFromNo.Text.Trim)
        mToNo = Val(txtToNo.Text.Trim)
        If mFromNo > mToNo Then
            mToNo = mFromNo
        End If
        mdtScan.Clear()
        If Not mChannel.Connected Then
            If Not mChannel.Connect Then
                MsgBox(mChannel.ErrMessage)
                Exit Sub
            End If
        End If

        mFlagStop = False
        pn2.Enabled = False
        btnScan.Enabled = False
        btnStop.Enabled = True
        btnOk.Enabled = False
        btnCancel.Enabled = False

        ' Starts one below From because each tick increments before probing, so the first tick
        ' probes mFromNo.
        mScaningIndex = mFromNo - 1
        tm.Enabled = True

    End Sub

    Private Sub tm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tm.Tick
        ' The timer stays off while a probe runs and is re-enabled only afterwards, so ticks never
        ' overlap and stations are probed one at a time.
        tm.Enabled = False
        mScaningIndex += 1

        ' Stop is only seen here, so a probe already in progress finishes before the scan ends.
        If mFlagStop OrElse mScaningIndex > mToNo Then
            pn2.Enabled = True
            btnScan.Enabled = True
            btnStop.Enabled = False
            btnOk.Enabled = True
            btnCancel.Enabled = True
            Exit Sub

        Else
            Try
                If mdtConfig.Rows.Find(mScaningIndex) Is Nothing Then
                    ' CType to Byte throws for station numbers outside 0–255, which falls into the
                    ' Catch and ends the scan.
                    mSendBytes = mProtocol.EncodeRREG(CType(mScaningIndex, Byte), 0, 64)
                    If mChannel.SendMessage(mSendBytes) Then
                        Dim xByteData() As Byte = mChannel.GetByteData
                        If mProtocol.Decode(xByteData) Then
                            ' Each field of n characters takes n*2 characters of MessageData:
                            ' model at 0, firmware at 24, serial at 52 and name at 84. Characters
                            ' 40–51 and 68–83 are skipped.
                            Dim xModel As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 12, mProtocol.MessageData.Substring(0, 12 * 2))
                            Dim xFW As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 8, mProtocol.MessageData.Substring(24, 8 * 2))
                            Dim xSN As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 8, mProtocol.MessageData.Substring(52, 8 * 2))
                            Dim xName As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 12, mProtocol.MessageData.Substring(84, 12 * 2))
                            ' The last column is IsSelected, so every discovered station starts
                            ' out selected for OK.
                            mdtScan.Rows.Add(mScaningIndex, xModel, xFW, xSN, xName, True)
                        End If
                    End If
                End If
                ' A station that sends no reply or fails to decode just moves on to the next one,
                ' but an exception skips this line and stops the scan.
                tm.Enabled = True

            Catch ex As Exception
                pn2.Enabled = True
                btnScan.Enabled = True
                btnStop.Enabled = False
                btnOk.Enabled = True
                btnCancel.Enabled = True
                mErrMessage = ex.Message
                MsgBox(String.Format("StationNo:{0}  Scan Error: {1}", mScaningIndex, ex.Message))
            End Try

        End If
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        mFlagStop = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If mChannel IsNot Nothing Then
            If mChannel.Connected Then
                mChannel.Disconnect()
            End If
            ' Only Cancel disconnects; OK leaves the channel connected because the new configs
            ' hold it.
            mChannel = Nothing
        End If
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim xScanHw As bcScanSerialHw = New bcScanSerialHw
        Dim xHwConfig As HwConfigBase

        ' Only rows still ticked are taken, in station order, and xScanHw is reused as a view over
        ' each row.
        For Each xDr As DataRow In mdtScan.Select("IsSelected=True", "StationNo")
            xScanHw.SourceRow = xDr

            ' The config type is picked by the key model-firmware. Rows that fail to create or
            ' read are reported and skipped, and the dialog still closes with OK.
            xHwConfig = mGarveFen.NewHwConfig(xScanHw.Model_Name & "-" & xScanHw.FW_Version)
            If xHwConfig Is Nothing Then
                MsgBox(String.Format("Create StationNo:{0} {1}-{2}  Error: {3}", _
                                     xScanHw.StationNo, xScanHw.Model_Name, xScanHw.FW_Version, mGarveFen.ErrMessage))
                Continue For
            Else
                xHwConfig.CurrentChannel = mChannel
                xHwConfig.StationNo = xScanHw.StationNo
                ' ReadConfig runs with the channel and station already set, and the config is
                ' listed only if it succeeds.
                If xHwConfig.ReadConfig("") Then
                    mGarveFen.AddHwConfigToList(xHwConfig)
                Else
                    MsgBox(String.Format("StationNo:{0} {1}-{2}  Read Error: {3}", _
                                         xScanHw.StationNo, xScanHw.Model_Name, xScanHw.FW_Version, xHwConfig.ErrMessage))
                    Continue For
                End If
            End If
        Next

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

End Class
