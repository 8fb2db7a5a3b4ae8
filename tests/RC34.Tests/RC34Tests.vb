Imports System.Reflection
Imports System.Text
Imports GARVEFEN.RC34
Imports MELVANEX
Imports Xunit
Imports RC34Config = GARVEFEN.RC34.RC34

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The RC34 plug-in's jobs, as the explorer joins it: a module found by the LAN search (the RC34
''' and the RC33 of devices.txt, served by the device stand-in), or a new RC34 file. Handlers that
''' ask or tell through a modal box are driven through the steps they run in between.
''' </summary>
Public Class RC34Tests

#Region "Helpers"
    ''' <summary>
    ''' Builds a fresh explorer back end on each call, opening its settings through the Jet OLE DB
    ''' provider on the garvefen.cnf file beside the tests. If InitData fails, the test stops with
    ''' the back end's own ErrMessage. Because every call gives a new instance, a reopened module
    ''' never sees list entries or windows left by an earlier open.
    ''' </summary>
    Private Shared Function StartGarveFen() As bpGarveFen
        Dim lGarveFen As New bpGarveFen
        Assert.True(lGarveFen.InitData(New cDaConn(DataProviderType.OleDb, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=garvefen.cnf;Persist Security Info=False", 1000)), lGarveFen.ErrMessage)
        Return lGarveFen
    End Function

    ''' <summary>
    ''' The LAN search of frmExplorer (tsLan_Click, tmLan_Tick): the browse request to every MAC, then
    ''' for the module of model xModel a channel to its reply address, its config read by MAC and
    ''' added to the list, which makes the plug-in's windows.
    ''' </summary>
    Friend Shared Function OpenLanModule(xGarveFen As bpGarveFen, xModel As String) As RC34Config
        Dim lProtocol As New ZaldedorProtocol
        ' The browse socket's address comes from the GARVEFEN_TEST_LAN environment variable, so
        ' the search goes only where the test setup points it. Module replies are read back on
        ' port 8888.
        Dim lLan As New bcChannelUDP With {.IPAddress = Environment.GetEnvironmentVariable("GARVEFEN_TEST_LAN"), .PortNo = 8888}
        Assert.True(lLan.Connect())
        lLan.ReceiveTimeout = 1
        ' The browse frame is the all-F MAC between asterisks, followed by a binary register read,
        ' so every module on the LAN answers it.
        Assert.True(lLan.SendMessage(Encoding.ASCII.GetBytes("*FFFFFFFFFFFF*").Concat(lProtocol.EncodeRREG(255, 0, 64)).ToArray), lLan.ErrMessage)
        ' Collects replies until the short receive timeout fires. WaitFor also gives up silently
        ' after 20 seconds, so a dead LAN shows up only at the NotNull check below.
        WaitFor(AddressOf lLan.ChkRecvTmo)
        Dim lConfig As HwConfigBase = Nothing
        ' Handles each reply datagram in turn and skips any whose model differs from xModel. If
        ' several modules of that model answer, each is added to the list, and only the last one
        ' is returned.
        Do While lLan.UdpCntRecv > 0
            Dim lIP As String = lLan.GetRemoteIP()
            Assert.True(lProtocol.Decode(lLan.GetByteData()))
            ' Register data arrives as ASCII hex with two characters per byte. The 12-byte model
            ' name is therefore the first 24 characters, the 8-byte version the next 16, and the
            ' 6-byte MAC the 12 characters from offset 68.
            Dim lModel As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 12, lProtocol.MessageData.Substring(0, 24))
            If lModel <> xModel Then Continue Do
            Dim lChannel As New bcChannelUDP With {.IPAddress = lIP, .PortNo = 8888}
            Assert.True(lChannel.Connect())
            ' The config is named model, a dash, then the version, for example "RC34-1.00.XX",
            ' which is the same form the new-file tests pass to NewHwConfig.
            lConfig = xGarveFen.NewHwConfig(lModel & "-" & RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 8, lProtocol.MessageData.Substring(24, 16)))
            Assert.NotNull(lConfig)
            lConfig.CurrentChannel = lChannel
            lConfig.StationNo = 255
            ' Reads the settings by the MAC from the browse reply, over a channel to the address
            ' the reply came from. Only after that is the config added to the list, which creates
            ' the plug-in's windows.
            Assert.True(lConfig.ReadConfig(RegDataUtil.AscDataToValue(esRegDataType.MAC_TYPE, 6, lProtocol.MessageData.Substring(68, 12))), lConfig.ErrMessage)
            xGarveFen.AddHwConfigToList(lConfig)
        Loop
        lLan.Disconnect()
        Assert.NotNull(lConfig)
        Return lConfig
    End Function

    Private Shared Function Reopen(xModel As String) As RC34Config
        Return OpenLanModule(StartGarveFen(), xModel)
    End Function

    ''' <summary>
    ''' Polls xDone every 10 ms and pumps the message loop in between, so timers, UDP receive events
    ''' and window handlers can run on the test thread. It returns after 20 seconds even if xDone
    ''' never became true, so callers must assert on the outcome themselves.
    ''' </summary>
    Friend Shared Sub WaitFor(xDone As Func(Of Boolean))
        Dim lEnd As DateTime = DateTime.Now.AddSeconds(20)
        Do Until xDone() OrElse DateTime.Now > lEnd
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' Runs a private method or handler of a plug-in window.
    ''' </summary>
    Friend Shared Function Run(xForm As Object, xName As String, ParamArray xArgs() As Object) As Object
        Try
            ' Only non-public instance methods are searched, so a public method or a misspelt name
            ' gives Nothing here and a NullReferenceException on Invoke.
            Return xForm.GetType.GetMethod(xName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(xForm, xArgs)
        Catch ex As TargetInvocationException
            ' Unwraps the reflection wrapper so the test sees the handler's own exception type and
            ' message.
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>
    ''' Sends one command to the module over the config's channel, framed with its MAC as the plug-in
    ''' frames its commands; returns the first reply.
    ''' </summary>
    Private Shared Function Frame(xConfig As HwConfigBase, xCommand As String) As String
        ' For example, MAC "00-1A-2B-99-88-77" and command "#FFCLOG" give "*001A2B998877*#FFCLOG"
        ' followed by a carriage return. Trim removes the reply's line ending, so callers compare
        ' bare texts such as "CLOG>OK".
        Dim lFrame() As Byte = Encoding.ASCII.GetBytes("*" & xConfig.Mac_Address.Replace("-", "") & "*" & xCommand & vbCr)
        Assert.True(xConfig.CurrentChannel.SendMessage(lFrame), xConfig.CurrentChannel.ErrMessage)
        Return Encoding.ASCII.GetString(xConfig.CurrentChannel.GetByteData()).Trim
    End Function

    ''' <summary>
    ''' Runs a handler while a timer answers its modal windows: a message box (Mono's MessageBoxForm)
    ''' is noted and confirmed, a file dialog gets xPath. Returns the texts of the boxes.
    ''' </summary>
    Private Shared Function Answering(xForm As Object, xHandler As String, Optional xPath As String = Nothing, Optional xSender As Object = Nothing) As List(Of String)
        Dim lBoxes As New List(Of String)
        ' The timer ticks on the UI thread. A modal box's own message loop keeps delivering those
        ' ticks while Run is blocked inside the handler.
        Dim lTimer As New Timer With {.Interval = 100}
        AddHandler lTimer.Tick, Sub()
            ' The Tag marks a box that has been handled, so a box still closing at the next tick
            ' is not read or clicked twice.
            For Each lBox As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible AndAlso f.Tag Is Nothing).ToList
                lBox.Tag = "answered"
                If lBox.GetType.Name = "MessageBoxForm" Then
                    ' Mono's message box keeps its text in the private field msgbox_text. The
                    ' texts are collected in the order the boxes appear.
                    lBoxes.Add(lBox.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(lBox))
                Else
                    ' Any other modal box is treated as a file dialog. The exact-type test picks
                    ' the plain editable combo box that holds the file name, ignoring derived
                    ' combo boxes, and puts xPath into it.
                    lBox.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = xPath
                End If
                ' Clicks the first button captioned OK, Yes, Save or Open, so confirmations are
                ' always accepted. A box with none of these captions makes First throw.
                lBox.Controls.OfType(Of Button).First(Function(b) {"OK", "Yes", "Save", "Open"}.Contains(b.Text)).PerformClick()
            Next
        End Sub
        lTimer.Start()
        Try
            Run(xForm, xHandler, xSender, EventArgs.Empty)
        Finally
            ' Disposing the timer in Finally stops it from answering boxes that belong to a later
            ' step or test, even when the handler throws.
            lTimer.Dispose()
        End Try
        Return lBoxes
    End Function

    ''' <summary>
    ''' The module's log events (RLOG, a line a datagram), without their times.
    ''' </summary>
    Private Shared Function DeviceLog(xConfig As HwConfigBase) As String()
        ' The first log line comes back as Frame's reply with its line ending trimmed, so CRLF is
        ' added back before the remaining datagrams are appended.
        Dim lLog As String = Frame(xConfig, "#FFRLOG") & vbCrLf
        ' Waits for the rest of the log to arrive as separate datagrams before draining them.
        Threading.Thread.Sleep(300)
        Dim lChannel As bcChannelUDP = xConfig.CurrentChannel
        Do While lChannel.UdpCntRecv > 0
            lLog &= Encoding.ASCII.GetString(lChannel.GetByteData())
        Loop
        ' Each line's first 20 characters are dropped, leaving only the event text such as
        ' "Reboot". A line shorter than 20 characters would make Substring throw.
        Return lLog.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) l.Substring(20)).ToArray
    End Function
#End Region

    <Fact>
    Public Sub LanSearch_OpensTheRC34WindowWithTheModuleSettings()
        Dim lConfig As RC34Config = Reopen("RC34")
        Dim lForm As MainForm = lConfig.MainDisp
        ' The modem window reaches the same main window through its RC34 reference, so both
        ' windows work on one form.
        Assert.Same(lForm, lConfig.ModemFrm.RC34.MainDisp)
        Assert.Equal("RC34 Utility", lForm.Text)
        Dim lIP As String = CType(lConfig.CurrentChannel, bcChannelUDP).IPAddress
        ' The four local-IP boxes, joined with dots, must equal the address of the channel the
        ' search opened.
        Assert.Equal(lIP, String.Join(".", lForm.txtLocIP1.Text, lForm.txtLocIP2.Text, lForm.txtLocIP3.Text, lForm.txtLocIP4.Text))
        Assert.True(lForm.chkFixIp.Checked)
        ' The calibration tab stays out without its gate file; the network and monitor tabs always.
        Assert.False(lForm.tabMain.TabPages.Contains(lForm.CalibrateTab))
        Assert.False(lForm.tabMain.TabPages.Contains(lForm.tbMonitor))
        Assert.True(lForm.tsBtnRead.Enabled)
        lConfig.CurrentChannel.Disconnect()
    End Sub

    <Fact>
    Public Sub NewFile_OpensWithReadWriteAndRebootOff()
        Dim lGarveFen As bpGarveFen = StartGarveFen()
        ' A config created by name has no channel set, unlike one found by the LAN search.
        Dim lConfig As RC34Config = lGarveFen.NewHwConfig("RC34-1.00.XX")
        Assert.NotNull(lConfig)
        lGarveFen.AddHwConfigToList(lConfig)
        Dim lForm As MainForm = lConfig.MainDisp
        Assert.Equal("New_RC34_1", lConfig.FileName)
        Assert.Equal("RC34 Utility", lForm.Text)
        Assert.False(lForm.chkFixIp.Checked)
        Assert.Equal("RC34", lForm.txtDevice1.Text)
        For Each lItem As ToolStripItem In New ToolStripItem() {lForm.tsBtnRead, lForm.tsBtnWrite, lForm.tsBtnReboot, lForm.mnRead, lForm.mnWrite, lForm.mnReboot, lForm.mnRTC}
            ' With no module behind the file, every module action must start disabled. The item
            ' name is passed as the message so a failure names the item.
            Assert.False(lItem.Enabled, lItem.Name)
        Next
    End Sub

    ''' <summary>
    ''' Read (tsBtnRead_Click between its boxes): the module's values replace what the window holds.
    ''' </summary>
    <Fact>
    Public Sub Read_ShowsTheModuleValues()
        Dim lConfig As RC34Config = Reopen("RC34")
        Dim lForm As MainForm = lConfig.MainDisp
        ' The name changes from run to run, so a value left by an earlier run cannot pass. Mod
        ' binds tighter than &, so a negative TickCount gives a name such as "Tank -123".
        Dim lName As String = "Tank " & Environment.TickCount Mod 1000
        ' The name is padded with NULs to 32 bytes, then converted to the ASCII-hex form the
        ' register write carries.
        Dim lData As String = HwConfigBase.ConvByteToAscii(Encoding.ASCII.GetBytes(lName.PadRight(32, Chr(0))))
        ' Writes the name straight into the module's registers with a WREG frame, bypassing the
        ' window.
        Assert.Equal("REG>OK", Frame(lConfig, Encoding.ASCII.GetString(New ZaldedorProtocol().EncodeWREG(255, 512, lData)).Trim))
        ' Editing the box first shows that the read below replaces what the window holds.
        lForm.txtDevice1.Text = "edited"

        ' Same sequence as the read handler: fetch the registers, move them into the page objects,
        ' rebind the controls, then fill the controls that have no binding.
        Assert.True(lConfig.DoRegProg("ReadConfig", lConfig.Mac_Address), lConfig.ErrMessage)
        Assert.True(lConfig.UpdateObjectData(), lConfig.ErrMessage)
        Run(lForm, "RefreshAllBindingSource")
        Run(lForm, "GetFromNonBindingData")
        Assert.Equal(lName, lForm.txtDevice1.Text)
        lConfig.CurrentChannel.Disconnect()
    End Sub

    ''' <summary>
    ''' Write (tsBtnWrite_Click before its save and reboot): the LAN, serial, remote, network, modem,
    ''' script, group, database and data port settings reach the module's registers.
    ''' </summary>
    <Fact>
    Public Sub Write_SendsEverySettingToTheRegisters()
        Dim lConfig As RC34Config = Reopen("RC34")
        Dim lForm As MainForm = lConfig.MainDisp
        lForm.txtNetMask2.Text = "255"
        lForm.cmbBaudRate.SelectedIndex = 4
        lForm.chkDelimit.Checked = True
        lForm.radDlm12.Checked = True
        lForm.txtHostName1.Text = "logger.example"
        lForm.nudRemPort.Value = 4001
        lForm.txtDevice1.Text = "Pump 3"
        lForm.nudIdle.Value = 30
        CType(lForm.BscModemInfo.DataSource, bcModemInfo).Access_Point = "m2m.example"
        CType(lForm.BscScriptInfo.DataSource, bcScriptInfo).Script_File = "pump.lua"
        CType(lForm.BscGroupInfo.DataSource, bcGroupInfo).Group_Name = "North"

        ' Copies the values of controls without data bindings into the config, then builds
        ' registers from the pages. Skipping SetToNonBindingData would leave those edits out of
        ' the write.
        Run(lForm, "SetToNonBindingData")
        Assert.True(lConfig.UpdateRegData(), lConfig.ErrMessage)
        Assert.True(lConfig.DoRegProg("WriteConfig", lConfig.Mac_Address), lConfig.ErrMessage)
        lConfig.CurrentChannel.Disconnect()

        ' Reopening with a new back end makes the checks below read the module's registers, not
        ' the objects this window edited.
        lConfig = Reopen("RC34")
        ' Reads field values from the first row of a page's table.
        Dim lPage As Func(Of String, DataRow) = Function(xPage) lConfig.GetPageDT(xPage).Rows(0)
        Assert.Equal("255.255.0.0", lPage("Local_Info")("Netmask"))
        ' Ctrl_DHCP is 0 because the searched module's window has the fixed-IP box checked.
        Assert.Equal(0, CInt(lPage("Local_Info")("Ctrl_DHCP")))
        Assert.Equal(4, CInt(lPage("Serial_Info")("Baud_Rate")))
        ' Checking radDlm12 stores delimiter control 2, alongside the delimiter box being enabled.
        Assert.Equal(2, CInt(lPage("Serial_Info")("Delimiter_Ctrl")))
        Assert.Equal("logger.example", lPage("Remote_Info")("Hostname"))
        Assert.Equal(4001, CInt(lPage("Remote_Info")("Remote_Port2")))
        Assert.Equal(2, CInt(lPage("Network_Info")("Socket_Type")))
        Assert.Equal("m2m.example", lPage("Modem_Info")("Access_Point"))
        Assert.Equal("pump.lua", lPage("Script_Info")("Script_File"))
        Assert.Equal("North", lPage("Group_Info")("Group_Name"))
        Assert.Equal("Pump 3", lPage("Database_Info")("Device_Name"))
        Assert.Equal(30, CInt(lPage("Dataport_Info")("Idle_Cnt")))
        Assert.Equal("Status: Connect", lConfig.MainDisp.lbDatSt.Text)
        lConfig.CurrentChannel.Disconnect()
    End Sub

    ''' <summary>
    ''' The RC33 takes its socket type from the combo box (index 2 is the TCP server, type 3).
    ''' </summary>
    <Fact>
    Public Sub RC33_WritesTheChosenSocketType()
        Dim lConfig As RC34Config = Reopen("RC33")
        Dim lForm As MainForm = lConfig.MainDisp
        Assert.Equal("RC33 Utility", lForm.Text)
        Assert.False(lForm.mnModem.Available)
        lForm.cbxSocket.SelectedIndex = 2
        Run(lForm, "SetToNonBindingData")
        ' WriteConfig is called directly, without UpdateRegData, so the socket type reaches the
        ' module through SetToNonBindingData alone.
        Assert.True(lConfig.WriteConfig(lConfig.Mac_Address), lConfig.ErrMessage)
        lConfig.CurrentChannel.Disconnect()

        lConfig = Reopen("RC33")
        Assert.Equal("TCP Mode (Server)", lConfig.MainDisp.txtDataType.Text)
        ' Index 2 survives a write and a reread, and its text on reading back is "TCP Mode
        ' (Server)".
        Assert.Equal(2, lConfig.MainDisp.cbxSocket.SelectedIndex)
        lConfig.CurrentChannel.Disconnect()
    End Sub

    <Fact>
    Public Sub NetworkRefresh_ShowsSignalSimAndOperator()
        Dim lConfig As RC34Config = Reopen("RC34")
        Dim lForm As MainForm = lConfig.MainDisp
        lForm.Show()
        lForm.tabMain.SelectedTab = lForm.tbData
        ' The labels are cleared first, so the checks below prove the refresh filled them from the
        ' module's answer.
        lForm.lblSignal.Text = ""
        lForm.lblSIM.Text = ""
        lForm.lblOperator.Text = ""
        lForm.btnRefresh.PerformClick()
        Assert.Equal("58.1", lForm.lblSignal.Text)
        Assert.Equal("Ok", lForm.lblSIM.Text)
        Assert.Equal("Stand-in Mobile", lForm.lblOperator.Text)
        Assert.Equal("registered, home network", lForm.lblRegStatus.Text)
        Assert.Equal("UMTS (HSPA)", lForm.lblNetworkMode.Text)
        ' The status text is set only when the status read has finished, and the click returns
        ' only after it is set.
        Assert.Equal("Reading Status Completed.", lForm.tsStatus.Text)
        lForm.Hide()
        lConfig.CurrentChannel.Disconnect()
    End Sub

    ''' <summary>
    ''' A refresh, the advanced mode and a modem command that the module leaves unanswered show the
    ''' error and end with the window usable.
    ''' </summary>
    <Fact>
    Public Sub RefreshAndModemConsole_WithoutAnswer_ShowTheErrorAndLeaveTheWindowUsable()
        Dim lConfig As RC34Config = Reopen("RC34")
        Dim lForm As MainForm = lConfig.MainDisp
        lConfig.CurrentChannel.Disconnect()
        ' No module answers at this address, so every request in this test times out.
        lConfig.CurrentChannel = New bcChannelUDP With {.IPAddress = "127.0.2.99", .PortNo = 8888}
        lForm.Show()
        lForm.tabMain.SelectedTab = lForm.tbData
        ' A timed-out refresh shows a single box with the error and clears the status text.
        Assert.Equal({"Read modem status: Receive timeout."}, Answering(lForm, "btnRefresh_Click"))
        Assert.True(lForm.Enabled)
        Assert.Equal("", lForm.tsStatus.Text)

        lForm.tabMain.SelectedTab = lForm.tpDiag
        ' The box is checked before the Click handler is called, because the handler acts on the
        ' current Checked value. On timeout the handler clears it again.
        lForm.chkAdvanced.Checked = True
        Assert.Equal({"Receive timeout."}, Answering(lForm, "chkAdvanced_Click", xSender:=lForm.chkAdvanced))
        Assert.False(lForm.chkAdvanced.Checked)
        ' Points the local-IP boxes at the same silent address so that OpenConnection succeeds and
        ' the Send below has a connection to time out on.
        lForm.txtLocIP1.Text = "127" : lForm.txtLocIP2.Text = "0" : lForm.txtLocIP3.Text = "2" : lForm.txtLocIP4.Text = "99"
        Assert.True(Run(lForm, "OpenConnection"))
        lForm.txtCmd.Text = "AT"
        Assert.Equal({"Receive timeout."}, Answering(lForm, "btnSend_Click"))
        Assert.True(lForm.Enabled)
        lForm.Hide()
        lConfig.CurrentChannel.Disconnect()
    End Sub

    ''' <summary>
    ''' Diagnostic tab: advanced mode opens the modem console on UDP 8889; Send and Clear.
    ''' </summary>
    <Fact>
    Public Sub Diagnostic_AdvancedModeTalksToTheModem()
        Dim lConfig As RC34Config = Reopen("RC34")
        Dim lForm As MainForm = lConfig.MainDisp
        lForm.Show()
        lForm.tabMain.SelectedTab = lForm.tpDiag
        ' Checked is set by hand because calling the Click handler directly does not toggle the
        ' box.
        lForm.chkAdvanced.Checked = True
        Run(lForm, "chkAdvanced_Click", lForm.chkAdvanced, EventArgs.Empty)
        Assert.True(lForm.grpModemCmd.Enabled)
        WaitFor(Function() lForm.txtResp.Text.Contains("OK"))
        ' Entering advanced mode draws exactly one "OK" reply, framed by CRLF, in the response
        ' box.
        Assert.Equal(vbCrLf & "OK" & vbCrLf, lForm.txtResp.Text)

        lForm.btnClear.PerformClick()
        Assert.Equal("", lForm.txtResp.Text)
        lForm.txtCmd.Text = "AT+CSQ"
        ' The command is sent with a carriage return appended. The test waits for the closing "OK"
        ' before looking for the signal line.
        lForm.chkCR.Checked = True
        lForm.btnSend.PerformClick()
        WaitFor(Function() lForm.txtResp.Text.Contains("OK"))
        Assert.Contains("+CSQ: 18,99", lForm.txtResp.Text)

        lForm.chkAdvanced.Checked = False
        Run(lForm, "chkAdvanced_Click", lForm.chkAdvanced, EventArgs.Empty)
        Assert.False(lForm.grpModemCmd.Enabled)
        ' After advanced mode is left, a plain register read must get a normal "REG>00" reply
        ' again. Only the first six characters are compared.
        Assert.Equal("REG>00", Frame(lConfig, "#FFRREG00D30001").Substring(0, 6))
        lForm.Hide()
        lConfig.CurrentChannel.Disconnect()
    End Sub

    ''' <summary>
    ''' The clock window reads the module's clock when it opens.
    ''' </summary>
    <Fact>
    Public Sub RTC_ShowsTheModuleClock()
        Dim lConfig As RC34Config = Reopen("RC34")
        ' The clock is set through WRTC. The read below expects 2017-03-04 06:07, so the year is
        ' the four hex digits 07E1, and the byte after the day is not part of the compared time.
        Assert.Equal("WRTC>OK", Frame(lConfig, "#FFWRTC07E1030405060708"))
        lConfig.RTCFrm.Show()
        Dim lTime As DateTime = lConfig.RTCFrm.dtModule.Value
        lConfig.RTCFrm.Hide()
        ' Seconds are dropped because the module clock keeps running between the write and the
        ' read.
        Assert.Equal(New DateTime(2017, 3, 4, 6, 7, 0), lTime.AddSeconds(-lTime.Second))
        lConfig.CurrentChannel.Disconnect()
    End Sub

    ''' <summary>
    ''' Modem window (btnSetup_Click before its save and APN commands): the access point and user
    ''' typed there reach the module.
    ''' </summary>
    <Fact>
    Public Sub Modem_SetupWritesTheAccessPoint()
        Dim lConfig As RC34Config = Reopen("RC34")
        Dim lModem As frmModem = lConfig.ModemFrm
        lModem.Show()
        ' Opening the modem window fills the access point from the Modem_Info page.
        Assert.Equal(lConfig.GetPageDT("Modem_Info").Rows(0)("Access_Point"), lModem.txtAccessPoint.Text)
        lModem.txtAccessPoint.Text = "apn.example"
        lModem.txtUser.Text = "meter"
        ' This calls the modem window's own copy step, not the main window's, before the registers
        ' are built and sent with WriteModem.
        Run(lModem, "SetToNonBindingData")
        Assert.True(lConfig.UpdateRegData(), lConfig.ErrMessage)
        Assert.True(lConfig.DoRegProg("WriteModem", lConfig.Mac_Address), lConfig.ErrMessage)
        lModem.Hide()
        lConfig.CurrentChannel.Disconnect()

        lConfig = Reopen("RC34")
        Assert.Equal("apn.example", lConfig.GetPageDT("Modem_Info").Rows(0)("Access_Point"))
        Assert.Equal("meter", lConfig.GetPageDT("Modem_Info").Rows(0)("User_Name"))
        lConfig.CurrentChannel.Disconnect()
    End Sub

    <Fact>
    Public Sub About_ShowsTheModelFirmwareAndSerial()
        Dim lConfig As RC34Config = Reopen("RC33")
        Assert.Equal("RC33", lConfig.AboutFrm.lbModelName.Text)
        Assert.Equal("1.00.00", lConfig.AboutFrm.txtVersion.Text)
        ' The serial shown in the About window is the one read into the config by the search.
        Assert.Equal(lConfig.Serial_Number, lConfig.AboutFrm.txtSerial.Text)
        lConfig.CurrentChannel.Disconnect()
    End Sub

    ''' <summary>
    ''' View Help opens "&lt;program folder&gt;\&lt;model&gt;\Help\&lt;model&gt; Utility.pdf".
    ''' </summary>
    <Theory>
    <InlineData("RC34")>
    <InlineData("RC33")>
    Public Sub Help_FileLiesWhereTheMenuOpensIt(xModel As String)
        ' The base directory's trailing slash is trimmed, then backslashes join the parts. For
        ' RC34 this gives "<base>\RC34\Help\RC34 Utility.pdf".
        Dim lPath As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "\" & xModel & "\Help\" & xModel & " Utility.pdf"
        Assert.True(IO.File.Exists(lPath), lPath)
        ' Checks the PDF header, so an empty or misplaced file fails the test.
        Assert.StartsWith("%PDF", IO.File.ReadAllText(lPath))
    End Sub

    <Fact>
    Public Sub Reboot_RestartsTheModuleAndReloadsTheWindow()
        Dim lConfig As RC34Config = Reopen("RC34")
        Dim lForm As MainForm = lConfig.MainDisp
        ' Clears the module log first, so DeviceLog shows only the events this test causes.
        Assert.Equal("CLOG>OK", Frame(lConfig, "#FFCLOG"))
        lForm.txtDevice1.Text = "edited"
        Assert.Equal({"Do you want to reboot this module?", "Reboot module completely"}, Answering(lForm, "tsBtnReboot_Click"))
        Assert.Equal({"Reboot"}, DeviceLog(lConfig))
        ' The edited name is gone: after the reboot the window is filled again from the
        ' Database_Info page.
        Assert.Equal(lConfig.GetPageDT("Database_Info").Rows(0)("Device_Name"), lForm.txtDevice1.Text)
        lConfig.CurrentChannel.Disconnect()
    End Sub

    <Fact>
    Public Sub Write_SavesRebootsAndReadsBack()
        Dim lConfig As RC34Config = Reopen("RC34")
        Dim lForm As MainForm = lConfig.MainDisp
        Assert.Equal("CLOG>OK", Frame(lConfig, "#FFCLOG"))
        lForm.txtDevice1.Text = "Pump 7"
        Assert.Equal({"Do you want to write register?", "Save Config OK"}, Answering(lForm, "tsBtnWrite_Click"))
        ' The log proves the order: first the save, then the reboot.
        Assert.Equal({"Configuration saved", "Reboot"}, DeviceLog(lConfig))
        Assert.Equal("Pump 7", lForm.txtDevice1.Text)
        lConfig.CurrentChannel.Disconnect()
    End Sub

    ''' <summary>
    ''' The calibration tab's handlers (the tab itself is gated): serial number, then MAC address.
    ''' </summary>
    <Fact>
    Public Sub Calibrate_WritesTheSerialAndTheMac()
        Dim lConfig As RC34Config = Reopen("RC34")
        ' The original MAC is kept so that the Finally block can write it back.
        Dim lMac As String = lConfig.Mac_Address
        lConfig.MainDisp.txtWrSerial.Text = "C7654321"
        lConfig.MainDisp.txtWrMacAddr.Text = "00-1A-2B-99-88-77"
        Assert.Equal({"Write Serial Number OK."}, Answering(lConfig.MainDisp, "btnWrSerial_Click"))
        Assert.Equal({"Write MAC Address OK"}, Answering(lConfig.MainDisp, "btnWrMacAddr_Click"))
        lConfig.CurrentChannel.Disconnect()
        ' The module is found again by the MAC in its browse reply, so the new MAC must already be
        ' in effect.
        lConfig = Reopen("RC34")
        Try
            Assert.Equal("C7654321", lConfig.Serial_Number)
            Assert.Equal("00-1A-2B-99-88-77", lConfig.Mac_Address)
        Finally
            ' Restores the old MAC even when the checks fail, addressing the module by its current
            ' MAC, so later tests open the same module as before.
            Frame(lConfig, "#FFWMAC" & lMac.Replace("-", ""))
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub Modem_SetupSavesAndSetsUpTheAccessPoint()
        Dim lConfig As RC34Config = Reopen("RC34")
        Assert.Equal("CLOG>OK", Frame(lConfig, "#FFCLOG"))
        lConfig.ModemFrm.Show()
        lConfig.ModemFrm.txtAccessPoint.Text = "setup.example"
        Assert.Equal({"Do you want to setup modem?", "Complete"}, Answering(lConfig.ModemFrm, "btnSetup_Click"))
        lConfig.ModemFrm.Hide()
        ' The setup saves the configuration first and then applies the access point typed in the
        ' window.
        Assert.Equal({"Configuration saved", "Access point setup.example"}, DeviceLog(lConfig))
        lConfig.CurrentChannel.Disconnect()
    End Sub

    <Fact>
    Public Sub RTC_WritesTheChosenTimeThenSyncs()
        Dim lConfig As RC34Config = Reopen("RC34")
        lConfig.RTCFrm.Show()
        lConfig.RTCFrm.dtModule.Value = New DateTime(2021, 6, 7, 8, 9, 10)
        ' Each read-back follows its handler immediately, and the assertions wait until the window
        ' is hidden and the channel closed, so a failed assertion leaves neither open.
        Dim lWrite As List(Of String) = Answering(lConfig.RTCFrm, "btnWrTime_Click")
        Dim lWritten As String = Frame(lConfig, "#FFRRTC")
        Dim lSync As List(Of String) = Answering(lConfig.RTCFrm, "btnSync_Click")
        Dim lSynced As String = Frame(lConfig, "#FFRRTC")
        lConfig.RTCFrm.Hide()
        lConfig.CurrentChannel.Disconnect()
        Assert.Equal({"Do you want to write module time?"}, lWrite)
        ' 2021-06-07 08:09 reads back as year 07E5, month 06 and day 07, followed by one more byte
        ' and then 08 and 09. Seconds are not compared.
        Assert.StartsWith("RRTC>07E50607010809", lWritten)
        Assert.Equal({"Do you want to module time?"}, lSync)
        ' The sync is checked by date only, in the same layout of a four-digit hex year and
        ' two-digit month and day.
        Assert.StartsWith(String.Format("RRTC>{0:X4}{1:X2}{2:X2}", Now.Year, Now.Month, Now.Day), lSynced)
    End Sub

    <Fact>
    Public Sub ExportThenImport_BringsTheSettingsBack()
        Dim lConfig As RC34Config = Reopen("RC34")
        Dim lForm As MainForm = lConfig.MainDisp
        ' A directory named with a GUID in "N" form, 32 hex digits, keeps runs apart. It is
        ' deleted recursively at the end.
        Dim lDir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString("N"))).FullName
        lForm.svRec.InitialDirectory = lDir
        lForm.opnRec.InitialDirectory = lDir
        lForm.txtDevice1.Text = "Pump 9"
        ' The dialog's file-name box receives this path through Answering. The exported file must
        ' be 640 bytes.
        Assert.Equal({"Export config file complete"}, Answering(lForm, "mnExport_Click", lDir & "/pump.cfg"))
        Assert.Equal(640, New IO.FileInfo(lDir & "/pump.cfg").Length)
        ' Editing between export and import shows that the import, not the old window state,
        ' brings back "Pump 9".
        lForm.txtDevice1.Text = "edited"
        Assert.Equal({"Import config file complete"}, Answering(lForm, "mnImport_Click", lDir & "/pump.cfg"))
        Assert.Equal("Pump 9", lForm.txtDevice1.Text)
        IO.Directory.Delete(lDir, True)
        lConfig.CurrentChannel.Disconnect()
    End Sub

    ' The explorer's Set default (or Load data from file) shows the new values in the open window.
    <Fact>
    Public Sub SetDefault_ShowsTheDefaultsInTheOpenWindow()
        Dim lGarveFen As bpGarveFen = StartGarveFen()
        Dim lConfig As RC34Config = lGarveFen.NewHwConfig("RC34-1.00.XX")
        lGarveFen.AddHwConfigToList(lConfig)
        Dim lForm As MainForm = lConfig.MainDisp
        Dim lDefault As Decimal = lForm.nudLocPort.Value
        ' If the default is already the control's maximum, adding one makes NumericUpDown throw.
        lForm.nudLocPort.Value = lDefault + 1
        ' Resetting the config must also refresh the window that is already open, not only the
        ' data behind it.
        Assert.True(lConfig.SetToDefaultConfig(), lConfig.ErrMessage)
        Assert.Equal(lDefault, lForm.nudLocPort.Value)
    End Sub
End Class
