Imports System.Text
Imports MELVANEX
Imports Xunit

''' <summary>
''' The explorer's module jobs against the device stand-in that tests/run.sh starts: DUMMY
''' stations 1 and 2 on a serial line, a module of unknown model XY99 on USB and two on LAN.
''' </summary>
Public Class DeviceTests

    ''' <summary>
    ''' Polls for up to 20 seconds. Between 10 ms sleeps it pumps the message queue with DoEvents so
    ''' form timers and UI callbacks run on the test thread. On timeout it just returns and leaves
    ''' the failure to the next assertion.
    ''' </summary>
    Private Shared Sub WaitFor(xDone As Func(Of Boolean))
        Dim lEnd As DateTime = DateTime.Now.AddSeconds(20)
        Do Until xDone() OrElse DateTime.Now > lEnd
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Drives frmCOMOpen as a user would: station range, timeout text 300, Scan, then OK once OK is
    ''' enabled. It returns the channel the form kept.
    ''' </summary>
    Private Shared Function OpenPort(xGarveFen As bpGarveFen, xFrom As String, xTo As String) As bcChannelCOM
        Dim lForm As New frmCOMOpen
        lForm.InitData(xGarveFen)
        lForm.Show()
        ' The Timeout box stays on the row of the station boxes, in sight.
        Assert.Equal(lForm.txtToNo.Top, lForm.txtTimeOut.Top)
        lForm.txtFromNo.Text = xFrom
        lForm.txtToNo.Text = xTo
        lForm.txtTimeOut.Text = "300"
        lForm.btnScan.PerformClick()
        ' An enabled OK button is the only sign used here that the scan has ended.
        WaitFor(Function() lForm.btnOk.Enabled)
        lForm.btnOk.PerformClick()
        Return lForm.mChannel
    End Function

    <Fact>
    Public Sub SerialOpen_ListsAnsweringStationsAndAddsThem()
        Dim lGarveFen As bpGarveFen = DataStoreTests.StartGarveFen()
        ' Scanning stations 1 to 3 with stations 1 and 2 answering gives two configs. Both share
        ' this one channel object and are named DUMMY- plus their station number, e.g. DUMMY-1.
        Dim lChannel As bcChannelCOM = OpenPort(lGarveFen, "1", "3")
        Assert.True(lGarveFen.Channels.Contains(lChannel.Name))
        Assert.Equal(2, lGarveFen.HwConfigs.Count)
        For Each lConfig As HwConfigBase In lGarveFen.HwConfigs
            Assert.Same(lChannel, lConfig.CurrentChannel)
            Assert.Equal("DUMMY-" & lConfig.StationNo, lConfig.Module_name)
        Next
        ' Closing the port frees it for the next test.
        lChannel.Disconnect()
    End Sub

    <Fact>
    Public Sub SerialScan_AddsOnlyNewStationsOverTheOpenPort()
        Dim lGarveFen As bpGarveFen = DataStoreTests.StartGarveFen()
        Dim lChannel As bcChannelCOM = OpenPort(lGarveFen, "1", "1")
        Assert.Equal(1, lGarveFen.HwConfigs.Count)

        Dim lForm As New frmCOMScanHw
        lForm.InitData(lGarveFen, lChannel)
        lForm.Show()
        lForm.txtFromNo.Text = "1"
        lForm.txtToNo.Text = "3"
        lForm.btnScan.PerformClick()
        WaitFor(Function() lForm.btnOk.Enabled)
        ' Station 1 is already known, so from the range 1 to 3 only station 2 appears in the scan
        ' table.
        Assert.Equal(1, lForm.mdtScan.Rows.Count)
        lForm.btnOk.PerformClick()
        Assert.Equal(2, lGarveFen.HwConfigs.Count)
        ' Adding the scanned station reuses the open port and does not close it.
        Assert.True(lChannel.Connected)
        lChannel.Disconnect()
    End Sub

    ''' <summary>
    ''' Scan new modules from the menu of a port's node that was right-clicked scans that port,
    ''' whichever node was selected before.
    ''' </summary>
    <Fact>
    Public Sub SerialScan_FromTheMenuOfTheRightClickedPort()
        Using lExplorer As New frmExplorer
            lExplorer.Show()
            ' The explorer's own private bpGarveFen is taken so the port opened next is the one
            ' its tree shows.
            Dim lGarveFen As bpGarveFen = GetType(frmExplorer).GetField("mGarveFen", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(lExplorer)
            Dim lChannel As bcChannelCOM = OpenPort(lGarveFen, "1", "1")
            ' Runs a private explorer method by name through reflection.
            Dim lRun = Sub(xName As String, xArgs() As Object) GetType(frmExplorer).GetMethod(xName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(lExplorer, xArgs)
            lRun("RefreshTree", Nothing)
            lExplorer.tvw.SelectedNode = lExplorer.tvw.Nodes("LAN")
            ' Top-level nodes are keyed by "LAN" and by channel name. The event args make the
            ' port's node the right-clicked one.
            lRun("tvw_NodeMouseClick", {lExplorer.tvw, New TreeNodeMouseClickEventArgs(lExplorer.tvw.Nodes(lChannel.Name), MouseButtons.Right, 1, 0, 0)})
            Dim lScan As frmCOMScanHw = Nothing
            ' Invoke does not return until the menu handler finishes. This timer ticks on the UI
            ' thread every 100 ms, finds the open frmCOMScanHw, keeps it in lScan and presses its
            ' OK button.
            Dim lTimer As New Timer With {.Interval = 100}
            AddHandler lTimer.Tick, Sub()
                                        lScan = Application.OpenForms.OfType(Of frmCOMScanHw).FirstOrDefault
                                        If lScan IsNot Nothing Then lScan.btnOk.PerformClick()
                                    End Sub
            lTimer.Start()
            Try
                lRun("smuSerialNodeScan_Click", {Nothing, EventArgs.Empty})
            Finally
                ' Disposing in Finally stops the timer even if the handler throws, so it clicks no
                ' later forms.
                lTimer.Dispose()
            End Try
            Assert.Same(lChannel, lScan.mChannel)
            lChannel.Disconnect()
        End Using
    End Sub

    <Fact>
    Public Sub UsbSearch_ReadsUnknownModelAsDummy()
        Dim lGarveFen As bpGarveFen = DataStoreTests.StartGarveFen()
        ' Takes the first port whose DeviceName is non-empty.
        Dim lPort As String = lGarveFen.CreateCOMPortList().Select("DeviceName<>''")(0)("PortName")
        Dim lUsb As bcChannelUSB = lGarveFen.CreateChannelUSB(lPort)
        Assert.True(lUsb.Connect(), lUsb.ErrMessage)
        Dim lProtocol As New ZaldedorProtocol
        Assert.True(lUsb.SendMessage(lProtocol.EncodeRREG(255, 0, 64)), lUsb.ErrMessage)
        Assert.True(lProtocol.Decode(lUsb.GetByteData()), lProtocol.ErrMessage)
        ' The first 24 characters of the decoded answer are read as a 12-long CHAR value, the
        ' model name.
        Dim lModel As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 12, lProtocol.MessageData.Substring(0, 24))
        ' A model missing from the model list yields Nothing from NewHwConfig.
        Assert.Null(lGarveFen.NewHwConfig(lModel & "-1.00.XX"))

        Dim lConfig As HwConfigBase = lGarveFen.NewHwConfig("DUMMY-0.00.00")
        lConfig.CurrentChannel = lUsb
        lConfig.StationNo = 255
        ' A DUMMY config read over USB still reports the device's own model name, while its class
        ' stays the DUMMY one.
        Assert.True(lConfig.ReadConfig(""), lConfig.ErrMessage)
        Assert.Equal("XY99", lConfig.Model_Name)
        Assert.Equal("GARVEFEN.DUMMY.DUMMY", lConfig.GetType.FullName)
        lUsb.Disconnect()
    End Sub

    ''' <summary>
    ''' LAN search as tsLan_Click/tmLan_Tick do it, then read, write and reboot on one module.
    ''' </summary>
    <Fact>
    Public Sub LanSearch_FindsEveryModule_ThenReadWriteReboot()
        Dim lGarveFen As bpGarveFen = DataStoreTests.StartGarveFen()
        Dim lProtocol As New ZaldedorProtocol
        ' The LAN address comes from the GARVEFEN_TEST_LAN environment variable.
        Dim lLan As New bcChannelUDP With {.IPAddress = Environment.GetEnvironmentVariable("GARVEFEN_TEST_LAN"), .PortNo = 8888}
        Assert.True(lLan.Connect())
        lLan.ReceiveTimeout = 1
        ' The request is the ASCII prefix followed by the same read frame as the USB test.
        Assert.True(lLan.SendMessage(Encoding.ASCII.GetBytes("*FFFFFFFFFFFF*").Concat(lProtocol.EncodeRREG(255, 0, 64)).ToArray), lLan.ErrMessage)
        WaitFor(AddressOf lLan.ChkRecvTmo)
        Dim lFound As New Dictionary(Of String, String)
        ' Each reply's IP is read before its data. Keying by IP counts repeated replies from one
        ' module once, and 12 characters from offset 68 become a 6-byte MAC value.
        Do While lLan.UdpCntRecv > 0
            Dim lIP As String = lLan.GetRemoteIP()
            Assert.True(lProtocol.Decode(lLan.GetByteData()))
            lFound(lIP) = RegDataUtil.AscDataToValue(esRegDataType.MAC_TYPE, 6, lProtocol.MessageData.Substring(68, 12))
        Loop
        lLan.Disconnect()
        Assert.Equal(2, lFound.Count)

        ' The largest IP as a string gives a fixed choice between the two modules.
        Dim lIPAddress As String = lFound.Keys.Max
        Dim lChannel As New bcChannelUDP With {.IPAddress = lIPAddress, .PortNo = 8888}
        Assert.True(lChannel.Connect())
        Dim lConfig As HwConfigBase = lGarveFen.NewHwConfig("DUMMY-0.00.00")
        lConfig.CurrentChannel = lChannel
        lConfig.StationNo = 255
        Assert.True(lConfig.ReadConfig(lFound(lIPAddress)), lConfig.ErrMessage)
        Assert.Equal(lFound(lIPAddress), lConfig.Mac_Address)

        ' After WriteConfig the module name keeps the local edit while Serial_Number no longer
        ' holds it.
        lConfig.GetPageDT("SystemInfo").Rows(0)("Module_Name") = "Well 12"
        lConfig.GetPageDT("SystemInfo").Rows(0)("Serial_Number") = "changed"
        Assert.True(lConfig.WriteConfig(""), lConfig.ErrMessage)
        Assert.Equal("Well 12", lConfig.Module_name)
        Assert.NotEqual("changed", lConfig.Serial_Number)

        Assert.True(lConfig.RebootHardware(), lConfig.ErrMessage)
        ' The name is cleared locally after the reboot wait so the next read must fill it in from
        ' the module. "Well 12" then shows the write outlived the reboot.
        Threading.Thread.Sleep(2500)
        lConfig.GetPageDT("SystemInfo").Rows(0)("Module_Name") = ""
        Assert.True(lConfig.ReadConfig(""), lConfig.ErrMessage)
        Assert.Equal("Well 12", lConfig.Module_name)
        lChannel.Disconnect()
    End Sub

End Class
