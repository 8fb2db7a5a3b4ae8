Imports MELVANEX

''' <summary>
''' Finds USB devices on COM ports not already used by a configured hardware item and lets the user
''' add the ones they check. InitData must run first. It binds the grid, lists the ports to probe
''' and starts the timer. Each timer tick then probes one port by sending a register read and
''' decoding the reply into model, firmware, serial number and module name, which becomes a row of
''' mdtScan. The OK and Cancel buttons stay disabled until the scan ends. On OK, each checked row is
''' reconnected, matched to a new hardware config by model and firmware, and added to the bpGarveFen
''' list when its config reads.
''' </summary>
Public Class frmUSBScan

    Private mErrMessage As String
    Private mGarveFen As bpGarveFen
    Private mProtocol As New ZaldedorProtocol
    Private mSendBytes As Byte()

    Private mdtCOM As DataTable
    Private mdtConfig As DataTable
    ''' <summary>
    ''' Holds the probed devices and is shown in the grid through mbsc.
    ''' </summary>
    Public mdtScan As DataTable
    Private mFlagStop As Boolean = False
    Private mFromNo As Integer
    Private mToNo As Integer
    Private mScaningIndex As Integer
    ''' <summary>
    ''' Ports still to probe, in the order the ticks visit them through mScaningIndex.
    ''' </summary>
    Private mScanComs As New List(Of String)
    Public ReadOnly Property ErrMessage() As String
        Get
            Return mErrMessage

        End Get
    End Property

    Private mbsc As New BindingSource

    ''' <summary>
    ''' Returns False and sets ErrMessage when every port with a device name is already configured.
    ''' In that case the timer is not started.
    ''' </summary>
    Public Function InitData(ByVal xGarveFen As bpGarveFen) As Boolean
        mGarveFen = xGarveFen
        mdtCOM = mGarveFen.CreateCOMPortList

        '-------------------------------------------------------
        mdtScan = bcScanSerialHw.CreateTable
        mbsc.DataSource = mdtScan
        With dgv
            .AutoGenerateColumns = False
            .DataSource = mbsc
        End With

        '-------------------------------------------------------------
        Dim hw As HwConfigBase
        Dim portName As String
        Dim rows() As DataRow
        Dim row As DataRow

        mdtConfig = bcScanSerialHw.CreateTable

        For Each hw In mGarveFen.HwConfigs
            If hw.CurrentChannel IsNot Nothing Then
                ' An exact type match, so a channel of a type derived from bcChannelUSB is not
                ' listed here.
                If hw.CurrentChannel.GetType Is GetType(bcChannelUSB) Then
                    mdtConfig.Rows.Add(hw.CurrentChannel.Name, hw.Model_Name, hw.FW_Version, hw.Serial_Number, hw.Module_name, False)

                End If
            End If

        Next

        ' Only ports with a device name, in string order, so COM10 is scanned before COM2.
        rows = mdtCOM.Select("DeviceName<>''", "PortName")
        For Each row In rows
            portName = row("PortName").ToString
            '---------------------------------------------------------------------
            If mdtConfig.Rows.Find(portName) Is Nothing Then
                mScanComs.Add(portName)
            End If

        Next

        ' The first tick increments this to 0.
        mScaningIndex = -1

        '----------------------------------------------------------
        If mScanComs.Count = 0 Then
            mErrMessage = "No new detected hardware."
            Return False

        End If
        '-------------------------------------------------------------
        btnOk.Enabled = False
        btnCancel.Enabled = False
        tm.Interval = 300
        tm.Enabled = True
        Return True

    End Function
    Private Sub tm_Tick(sender As Object, e As EventArgs) Handles tm.Tick
        ' Stopped during the tick so a slow port read cannot overlap the next tick; it is re-armed
        ' at the end of the Try only when no exception occurred.
        tm.Enabled = False
        mScaningIndex += 1
        ' With three ports, ticks probe indexes 0, 1 and 2. The fourth tick sees 3 >= 3 and only
        ' re-enables the buttons.
        If Me.mFlagStop OrElse mScaningIndex >= mScanComs.Count Then
            btnOk.Enabled = True
            btnCancel.Enabled = True
            Exit Sub

        End If

        Dim usb As bcChannelUSB
        Dim reply() As Byte

        Try
            '-----------------------------------------------------
            usb = mGarveFen.CreateChannelUSB(mScanComs(mScaningIndex))

            If Not usb.Connect() Then
                ' A failed connect skips this port and scanning goes on.
                MsgBox(usb.ErrMessage)
            Else
                Try
                '--------------------------------------------------------
                mSendBytes = mProtocol.EncodeRREG(255, 0, 64)
                If usb.SendMessage(mSendBytes) Then
                    reply = usb.GetByteData
                    If mProtocol.Decode(reply) Then
                        ' Each register is 4 characters of MessageData, so these slices span
                        ' registers 0-5, 6-9, 13-16 and 21-26. A reply shorter than 108 characters
                        ' makes Substring throw, which ends the whole scan in the Catch.
                        Dim model As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 12, mProtocol.MessageData.Substring(0, 6 * 4))
                        Dim fwVersion As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 8, mProtocol.MessageData.Substring(6 * 4, 4 * 4))
                        Dim serialNo As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 8, mProtocol.MessageData.Substring(13 * 4, 4 * 4))
                        Dim moduleName As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 12, mProtocol.MessageData.Substring(21 * 4, 6 * 4))

                        ' Values go in the column order of bcScanSerialHw.CreateTable, with the row
                        ' checked by default.
                        mdtScan.Rows.Add(mScanComs(mScaningIndex), model, fwVersion, serialNo, moduleName, True)

                    End If

                End If

                Finally
                    ' Runs even when a Substring throws, so the port is closed before the outer
                    ' Catch ends the scan.
                    usb.Disconnect()
                End Try
            End If

            '----------------------------------------------------------------------

            tm.Interval = 100
            tm.Enabled = True

        Catch ex As Exception
            btnOk.Enabled = True
            btnCancel.Enabled = True


        End Try

    End Sub

    ''' <summary>
    ''' Works through the checked rows in StationNo order. StationNo holds the port name each device
    ''' was found on.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim rows() As DataRow
        Dim row As DataRow
        ' One wrapper is reused for every row by pointing SourceRow at it.
        Dim scanRow As New bcScanSerialHw
        Dim usb As bcChannelUSB
        Dim hwConfig As HwConfigBase

        rows = mdtScan.Select("IsSelected=True", "StationNo")

        For Each row In rows
            scanRow.SourceRow = row
            usb = mGarveFen.CreateChannelUSB(scanRow.StationNo)
            ' A device that fails here is skipped, but the dialog still closes with OK.
            If Not usb.Connect() Then
                MsgBox(usb.ErrMessage)
                Continue For

            End If

            ' The config is picked by a key of model and firmware joined by a dash, so model A
            ' with firmware 2 asks for "A-2".
            hwConfig = mGarveFen.NewHwConfig(scanRow.Model_Name & "-" & scanRow.FW_Version)
            If hwConfig Is Nothing Then
                MsgBox(String.Format("{0} {1}-{2}  Error: {3}", usb.Name, scanRow.Model_Name, scanRow.FW_Version, mGarveFen.ErrMessage))
                usb.Disconnect()
                Continue For

            End If

            ' On success the connected channel is left open and handed to the config added to the
            ' list. Only failed devices are disconnected.
            hwConfig.CurrentChannel = usb
            hwConfig.StationNo = 255

            If hwConfig.ReadConfig("") Then
                mGarveFen.AddHwConfigToList(hwConfig)
            Else
                MsgBox(String.Format("{0} {1}-{2}  Read Error: {3}", usb.Name, scanRow.Model_Name, scanRow.Serial_no, hwConfig.ErrMessage))
                usb.Disconnect()

            End If

        Next

        ' Reports OK even when every selected device failed.
        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()

    End Sub

    ''' <summary>
    ''' Closes without connecting any scanned device.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
