' Finds devices on the local network by broadcasting one UDP request to port 8888, lists each
' valid reply in a sorted grid, and turns the rows the user ticks into hardware configurations.
' InitData must run before SendBrowseMessage, because replies are added to the table it creates.
' Each receive callback decodes one datagram, adds the row on the UI thread through Invoke, and
' then starts the next receive. The loop ends when the close button sets the stop flag and closes
' the socket.
Imports System.Net
Imports System.Net.Sockets

Public Class frmScanLANHw
    Private mErrMessage As String
    Private mGarveFen As MELVANEX.bpGarveFen
    Private mProtocol As MELVANEX.ZaldedorProtocol = New MELVANEX.ZaldedorProtocol()
    Private mListener As UdpClient
    Public ReadOnly Property ErrMessage As String
        Get
            Return mErrMessage
        End Get
    End Property

    ''' <summary>
    ''' Set before the socket is closed, so the callback that the close completes returns without
    ''' calling EndReceive or starting another receive.
    ''' </summary>
    Private mFlagStop As Boolean = False

    Public Function InitData(ByVal xGarveFen As MELVANEX.bpGarveFen) As Boolean
        mGarveFen = xGarveFen

        ' The grid binds through the BindingSource, so rows added later by the receive callback
        ' appear already sorted by IP address and the hardware fields.
        mdtScan = bcScaningHw.CreateTable_ScaningHw
        mbsc = New BindingSource()
        With mbsc
            .DataSource = mdtScan
            .Sort = "IPAddr, Model_Name,FW_version,Serial_no,Module_name"
        End With
        With dgv
            .AutoGenerateColumns = False
            .DataSource = mbsc
        End With

        Return True
    End Function

    Dim mdtScan As DataTable
    Dim mScaningHw As bcScaningHw = New bcScaningHw
    Dim mbsc As BindingSource
#Region "LAN browse"

    ''' <summary>
    ''' Returns False and stores the exception text in ErrMessage if the send or the first receive
    ''' fails.
    ''' </summary>
    Public Function SendBrowseMessage() As Boolean
        Dim datagram As Byte()
        Try
            mListener = New UdpClient

            mListener.DontFragment = True
            mListener.EnableBroadcast = True
            datagram = mProtocol.EncodeRREG(255, 0, 64)
            Call mListener.Send(datagram, datagram.Length, New IPEndPoint(IPAddress.Broadcast, 8888))
            ' The client is passed as the async state so that the callback can end the receive on
            ' the same socket.
            Call mListener.BeginReceive(AddressOf DoReceiveMessage, mListener)

            Return True
        Catch ex As Exception
            mListener.Close()
            mErrMessage = ex.Message
            Return False
        End Try

    End Function

    Public Sub DoReceiveMessage(ByVal ar As IAsyncResult)
        If mFlagStop = True Then Return
        Dim RemoteIpEndPoint As New IPEndPoint(IPAddress.Any, 0)
        Dim buffer As Byte()

        Dim u As UdpClient = CType(ar.AsyncState, UdpClient)

        ' EndReceive worked and we have received data and remote endpoint
        buffer = u.EndReceive(ar, RemoteIpEndPoint)
        If buffer.Length > 0 Then

            ' A reply is kept only if it decodes as an OK BrowseHw response with at least 54
            ' characters of data, because the last field read ends at offset 42 + 12 = 54.
            If mProtocol.Decode(buffer) = True AndAlso (mProtocol.ProtocolFunction = MELVANEX.enZaldedorProtocolFunction.BrowseHw And
                mProtocol.ResponseResult = "OK") AndAlso
                mProtocol.MessageData IsNot Nothing AndAlso mProtocol.MessageData.Length >= 54 Then
                ' Rows of a table bound to the grid are added on the UI thread, not on the socket
                ' callback thread.
                Me.Invoke(New MethodInvoker(Sub()
                Dim dr As DataRow
                dr = mdtScan.Rows.Add(RemoteIpEndPoint.Address.ToString, RemoteIpEndPoint.Address.ToString)
                Dim bsh As bcScaningHw = New bcScaningHw(dr)
                bsh.ScanState = 2
                ' Fixed character fields: model at 0–11, firmware at 12–19, serial at 26–33,
                ' module name at 42–53. Characters 20–25 and 34–41 are not read.
                bsh.Model_Name = MELVANEX.RegDataUtil.AscDataToValue(MELVANEX.esRegDataType.CHAR_TYPE, 12, mProtocol.MessageData.Substring(0, 12))
                bsh.FW_Version = MELVANEX.RegDataUtil.AscDataToValue(MELVANEX.esRegDataType.CHAR_TYPE, 8, mProtocol.MessageData.Substring(12, 8))
                bsh.Serial_no = MELVANEX.RegDataUtil.AscDataToValue(MELVANEX.esRegDataType.CHAR_TYPE, 8, mProtocol.MessageData.Substring(26, 8))
                bsh.Module_Name = MELVANEX.RegDataUtil.AscDataToValue(MELVANEX.esRegDataType.CHAR_TYPE, 12, mProtocol.MessageData.Substring(42, 12))
                                            End Sub))
            End If
        End If

        ' Starting another receive here lets one broadcast collect replies from every device that
        ' answers, one datagram per callback.
        Call mListener.BeginReceive(AddressOf DoReceiveMessage, u)

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        If mListener IsNot Nothing AndAlso
            mListener.Client IsNot Nothing Then
            mFlagStop = True
            mListener.Close()
        End If
        Me.Close()
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Const LAN_DELIMETER As String = "-"
        Dim bsh As bcScaningHw = New bcScaningHw

        If mdtScan Is Nothing Then
        Else
            Dim rows() As DataRow
            ' Only ticked rows are processed, ordered by model name.
            rows = mdtScan.Select("IsSelected=True", "Model_Name")
            For Each dr As DataRow In rows
                ' One wrapper is reused for every row by pointing it at the current row.
                bsh.SourceRow = dr

                ' Tạo hardware config
                Dim iHwConf As MELVANEX.HwConfigBase
                ' The key joins model and firmware with a dash. For example, model "A1" with
                ' firmware "2.0" gives "A1-2.0".
                iHwConf = mGarveFen.CreateHwConfig(bsh.Model_Name + LAN_DELIMETER + bsh.FW_Version)
                If (iHwConf Is Nothing) Then
                    MsgBox(mGarveFen.ErrMessage)
                    ' A failing row shows a message and is skipped. The form still closes after
                    ' the loop.
                    Continue For
                End If
                ' Tạo channel 
                Dim iChan1 As MELVANEX.bcChannelCOM
                iChan1 = mGarveFen.CreateChannelCOM(bsh.ComName, bsh.Baudrate)
                If Not iChan1.Connect Then
                    MsgBox(iChan1.COMPort.PortName + vbCrLf + iChan1.ErrMessage)
                    Continue For
                End If
                iHwConf.CurrentChannel = iChan1

                ' The configuration is added to the list only after it has been read through the
                ' connected channel.
                If iHwConf.ReadConfig("") Then
                    mGarveFen.AddHwConfigToList(iHwConf)
                Else
                    MsgBox(iHwConf.Model_ID + vbCrLf + iHwConf.ErrMessage)
                    Continue For

                End If
            Next
        End If

        Me.Close()
    End Sub

#End Region

    Private Sub btnScanLan_Click(sender As Object, e As EventArgs) Handles btnScanLan.Click

    End Sub
End Class
