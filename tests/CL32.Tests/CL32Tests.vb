Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports MELVANEX
Imports GARVEFEN.CL32
Imports CL32Config = GARVEFEN.CL32.CL32
Imports Xunit
Imports Xunit.Abstractions
Imports Xunit.Sdk

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The CL32 plug-in's jobs as the explorer joins it: a module of the device stand-in (a CL32 on
''' USB and one on LAN, see devices.txt) or a new CL32 file, its forms made by OnLoaded. Handlers
''' that ask or tell through a modal box are driven through the methods they run in between; the
''' Calibrate tab's handlers are called directly, as its gate stays closed. Jobs that end in a
''' modal box or dialog run while a timer answers it (Answering).
''' </summary>
<TestCaseOrderer("CL32.Tests.RecordsClearedLast", "CL32.Tests")>
Public Class CL32Tests
    Implements IDisposable

    ''' <summary>
    ''' A new instance comes with each test, because xunit builds the class once per test; the
    ''' constructor opens its data and Dispose takes mConfig back off its list.
    ''' </summary>
    Private mGarveFen As New bpGarveFen
    ''' <summary>
    ''' Set by Open or NewFile and used by Frame, ReadBack, StartWebServer and Dispose; it stays
    ''' Nothing in a test that opens no config, and Dispose then skips the form clean-up.
    ''' </summary>
    Private mConfig As CL32Config
    Private mServer As Process

#Region "Helpers"
    Public Sub New()
        ' The database file name is relative, so it is looked up in the test run's working folder;
        ' if opening fails, the test fails with the explorer's own error text.
        Assert.True(mGarveFen.InitData(New cDaConn(DataProviderType.OleDb, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=garvefen.cnf;Persist Security Info=False", 1000)), mGarveFen.ErrMessage)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mConfig IsNot Nothing Then
            ' Adding the config to the list made these five forms, and each one is disposed here,
            ' whether or not the test showed it.
            For Each lForm As Form In New Form() {mConfig.MainDisp, mConfig.RTCDisp, mConfig.CompDisp, mConfig.ModemDisp, mConfig.UploadDisp}
                lForm.Dispose()
            Next
            ' The config comes off the list only after its forms are gone, so nothing shown
            ' remains bound to a config that was removed.
            mGarveFen.RemoveHwConfigFromList(mConfig)
        End If
        If mServer IsNot Nothing Then mServer.Kill()
    End Sub

    ''' <summary>
    ''' A module found by the explorer's USB search (or, with a UDP channel, its LAN search): its
    ''' config read and added to the list, which makes the plug-in's forms.
    ''' </summary>
    Private Function Open(xChannel As bcChannel) As CL32Config
        ' The channel and station are set before ReadConfig because the read goes through them;
        ' station 255 is the FF that every frame begins with, as in Frame's "#FF".
        mConfig = mGarveFen.NewHwConfig("CL32-1.00.XX")
        mConfig.CurrentChannel = xChannel
        mConfig.StationNo = 255
        Assert.True(mConfig.ReadConfig(""), mConfig.ErrMessage)
        ' The config is added only after the read, so the forms made here start from the module's
        ' values and not from defaults.
        mGarveFen.AddHwConfigToList(mConfig)
        Return mConfig
    End Function

    Private Function OpenUsb() As CL32Config
        ' The port list is a table, and the filter keeps only ports that have a device name; the
        ' first such port is used, and the indexing throws when no port has one.
        Dim lUsb As bcChannelUSB = mGarveFen.CreateChannelUSB(mGarveFen.CreateCOMPortList().Select("DeviceName<>''")(0)("PortName"))
        Assert.True(lUsb.Connect(), lUsb.ErrMessage)
        Return Open(lUsb)
    End Function

    Private Function OpenLan() As CL32Config
        ' The module's LAN address comes from the GARVEFEN_TEST_LAN environment variable, so that
        ' variable has to be set for LAN tests; the port number is fixed.
        Dim lLan As New bcChannelUDP With {.IPAddress = Environment.GetEnvironmentVariable("GARVEFEN_TEST_LAN"), .PortNo = 8888}
        Assert.True(lLan.Connect())
        Return Open(lLan)
    End Function

    ''' <summary>
    ''' File > New Config File > CL32.
    ''' </summary>
    Private Function NewFile() As CL32Config
        ' With no channel and no ReadConfig, the config keeps the values a new file starts with,
        ' and its forms show no Monitor tab or Read and Write.
        mConfig = mGarveFen.NewHwConfig("CL32-1.00.XX")
        mGarveFen.AddHwConfigToList(mConfig)
        Return mConfig
    End Function

    ''' <summary>
    ''' Runs a private method or handler of a plug-in form.
    ''' </summary>
    Private Shared Function Run(xForm As Object, xName As String, ParamArray xArgs() As Object) As Object
        Try
            ' Only non-public instance methods are searched; GetMethod returns Nothing for a
            ' public method or a misspelled name, and the Invoke on that Nothing then throws.
            Return xForm.GetType.GetMethod(xName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(xForm, xArgs)
        Catch ex As TargetInvocationException
            ' Reflection wraps whatever the method throws, so the inner exception is thrown again
            ' and the test reports the handler's own error.
            Throw ex.InnerException
        End Try
    End Function

    Private Shared Sub Click(xForm As Object, xHandler As String)
        ' Event handlers take a sender and EventArgs; Nothing stands for the sender because the
        ' handlers do not read it.
        Run(xForm, xHandler, Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The module's registers as a fresh read of a new config finds them.
    ''' </summary>
    Private Function ReadBack() As HwConfigBase
        ' A separate config on the same channel reads the module afresh, so assertions check what
        ' reached the registers and not the tables mConfig still holds; it is never added to the
        ' list, so no forms are made for it.
        Dim lConfig As HwConfigBase = mGarveFen.NewHwConfig("CL32-1.00.XX")
        lConfig.CurrentChannel = mConfig.CurrentChannel
        lConfig.StationNo = 255
        Assert.True(lConfig.ReadConfig(""), lConfig.ErrMessage)
        Return lConfig
    End Function

    Private Shared Sub WaitFor(xDone As Func(Of Boolean))
        ' After 20 seconds the wait gives up without failing; the caller's next assertion then
        ' reports the timeout.
        Dim lEnd As DateTime = DateTime.Now.AddSeconds(20)
        Do Until xDone() OrElse DateTime.Now > lEnd
            ' DoEvents lets the UI thread handle its messages, so timers and callbacks that fill
            ' forms still run while the test waits.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' The web-server stand-in on a free port; its address goes into the Network tab.
    ''' </summary>
    Private Sub StartWebServer()
        ' Port 0 lets the system pick a free port; the listener is stopped again only so that the
        ' server process can bind that port.
        Dim lListener As New TcpListener(IPAddress.Loopback, 0)
        lListener.Start()
        Dim lPort As Integer = CType(lListener.LocalEndpoint, IPEndPoint).Port
        lListener.Stop()
        mServer = Process.Start(New ProcessStartInfo("python3", "../stubs/webserver.py --path remote --port " & lPort) With {.UseShellExecute = False})
        ' Polling until a connection is accepted keeps later requests from racing the server's
        ' start-up.
        WaitFor(Function()
                    Try
                        Using lClient As New TcpClient("127.0.0.1", lPort)
                            Return True
                        End Using
                    Catch ex As SocketException
                        Return False
                    End Try
                End Function)
        With mConfig.MainDisp
            .txtHostName.Text = "127.0.0.1"
            .numPort.Value = lPort
            .txtPath.Text = "remote"
            .txtGroupName.Text = "demo"
            .txtGroupKey.Text = "demo123"
        End With
    End Sub
    ' Runs a handler while a timer answers its modal windows: a message box is recorded, a file
    ' dialog gets xPath, another form is set by xFill; then its OK/Yes/Save/Open is clicked.
    ' A menu item given as xItem is clicked instead of running xHandler.
    Private Shared Function Answering(xForm As Object, xHandler As String, Optional xPath As String = Nothing, Optional xFill As Action(Of Form) = Nothing, Optional xItem As ToolStripItem = Nothing) As List(Of String)
        ' This list holds the texts of the boxes and also marks, through each box's Tag, the boxes
        ' already answered.
        Dim lBoxes As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread, and the modal loop of a shown box keeps
        ' pumping messages, so the ticks still arrive while the handler is blocked in ShowDialog.
        Dim lTimer As New Timer With {.Interval = 100}
        AddHandler lTimer.Tick, Sub()
            ' Only visible modal forms that are not yet marked are taken, so a box that is still
            ' closing is not answered a second time on the next tick; ToList copies the set before
            ' buttons close any of them.
            For Each lBox As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible AndAlso f.Tag IsNot lBoxes).ToList
                lBox.Tag = lBoxes
                If lBox.GetType.Name = "MessageBoxForm" Then
                    ' The text comes from the private field msgbox_text, and texts are added in
                    ' the order the boxes open, which is the order the tests compare.
                    lBoxes.Add(lBox.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(lBox))
                ElseIf xFill IsNot Nothing Then
                    xFill(lBox)
                Else
                    ' The first plain drop-down ComboBox of a file dialog is taken as its
                    ' file-name box, and the path goes there; First throws if a dialog has none.
                    lBox.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = xPath
                End If
                ' Only OK, Yes, Save or Open is ever clicked, so every question is answered yes.
                lBox.Controls.OfType(Of Button).First(Function(b) {"OK", "Yes", "Save", "Open"}.Contains(b.Text)).PerformClick()
            Next
        End Sub
        lTimer.Start()
        Try
            ' When a menu item is given, PerformClick runs that item's own Click handlers, the way
            ' File > Write and File > Read run.
            If xItem IsNot Nothing Then xItem.PerformClick() Else Click(xForm, xHandler)
        Finally
            ' The timer is disposed even when the handler throws, so it cannot answer boxes in a
            ' later test.
            lTimer.Dispose()
        End Try
        ' The list is empty when no message box opened, as with the About form, which xFill
        ' handles.
        Return lBoxes
    End Function

    ' The module's reply to a command.
    Private Function Frame(xCommand As String) As String
        ' Dropping stale received bytes before sending means the reply read back belongs to this
        ' command alone.
        mConfig.CurrentChannel.ReceiveTimeout = 1000
        mConfig.CurrentChannel.ClearRevBuffer()
        Assert.True(mConfig.CurrentChannel.SendMessage(Text.Encoding.ASCII.GetBytes("#FF" & xCommand & vbCr)))
        ' The reply is returned as raw ASCII, such as "RNUM>00000000…", so callers check its start
        ' or trim its line end.
        Return Text.Encoding.ASCII.GetString(mConfig.CurrentChannel.GetByteData())
    End Function

    Private Shared Function TempFile(xExtension As String) As String
        ' The "N" format gives 32 hex digits with no dashes; unlike GetTempFileName, this only
        ' names a file and does not create one.
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & xExtension)
    End Function
#End Region

    <Fact>
    Public Sub ReadOnLoad_ShowsTheModuleSettings()
        Dim lForm As MainForm = OpenLan().MainDisp
        ' A value written into the page table before Show does not survive, because the window
        ' shows 80 for the port; that is the value read from the module when the window loads.
        mConfig.GetPageDT("Network_Info").Rows(0)("Remote_Port") = 1234
        lForm.Show()
        ' NumericUpDown.Value is a Decimal, which is why the expected value is 80D.
        Assert.Equal(80D, lForm.numPort.Value)
        Assert.Equal("1.00.00", lForm.txtVersion.Text)
        Assert.True(lForm.tabMain.TabPages.Contains(lForm.MonitorTab))
    End Sub

    <Fact>
    Public Sub Write_SettingsOfTheTabsReachTheRegisters()
        Dim lForm As MainForm = OpenLan().MainDisp
        lForm.txtDi1Name.Text = "Flow"
        lForm.txtHostName.Text = "server.example"
        lForm.txtPath.Text = "/data/log/"
        lForm.chkRecSun.Checked = False
        lForm.cmbRecItv1.Text = "5 minute"
        lForm.UploadMode.SelectedIndex = 1
        lForm.chkTotal1En.Checked = True
        lForm.txtTotalName1.Text = "Volume"
        ' The same order as Write: form to tables, tables to registers (UpdateRegData), then each
        ' register program sends its block.
        Run(lForm, "SetToNonBindingData")
        Assert.True(mConfig.UpdateRegData(), mConfig.ErrMessage)
        For Each lProg As String In {"WriteNetwork", "WriteDigital", "WriteAnalog", "WriteCalendar", "WriteTag"}
            Assert.True(mConfig.DoRegProg(lProg, ""), mConfig.ErrMessage)
        Next

        Dim lModule As HwConfigBase = ReadBack()
        Assert.Equal("Flow", lModule.GetPageDT("Digital_Info").Rows(0)("Name"))
        Assert.Equal("server.example", lModule.GetPageDT("Network_Info").Rows(0)("Remote_Host"))
        ' The path typed as "/data/log/" reads back as "data/log", so its leading and trailing
        ' slashes are dropped on the way to the module.
        Assert.Equal("data/log", lModule.GetPageDT("Network_Info").Rows(0)("Path"))
        ' &H7E is 0111 1110: only Sunday is unchecked and only bit 0 is clear, so bit 0 is Sunday
        ' and bits 1 to 6 are the other days.
        Assert.Equal(&H7E, CInt(lModule.GetPageDT("Record_Ctrl").Rows(0)("Record_Day_Week")))
        ' The interval is held in seconds: 5 minutes × 60 = 300.
        Assert.Equal(300, CInt(lModule.GetPageDT("Record_ITV").Rows(0)("Interval")))
        Assert.Equal(1, CInt(lModule.GetPageDT("Upload_Ctrl").Rows(0)("Upload_Mode")))
        ' Checking chkTotal1En sets ctrl to 1 in the first tag row, whose name is the totalizer's.
        Assert.Equal(1, CInt(lModule.GetPageDT("TagInfo").Rows(0)("ctrl")))
        Assert.Equal("Volume", lModule.GetPageDT("TagInfo").Rows(0)("name"))
    End Sub

    <Fact>
    Public Sub MonitorRefresh_ShowsInputsTotalsAndRecordCount()
        Dim lForm As MainForm = OpenLan().MainDisp
        lForm.Show()
        Click(lForm, "btnRefresh_Click")
        Assert.Equal("25.00", lForm.txtAi1Value.Text)
        Assert.Equal("1200", lForm.txtTotal1Value.Text)
        Assert.Equal("340", lForm.txtTotal2Value.Text)
        Assert.Equal("98.5", lForm.txtBattVal.Text)
        Assert.Equal("12", lForm.txtNumRec.Text)
    End Sub

    <Fact>
    Public Sub EditTotal_WritesTheTotalizer()
        Dim lForm As MainForm = OpenLan().MainDisp
        lForm.Show()
        ' The index counts from zero, so 1 is the second totalizer, which txtTotal2Value shows
        ' after the refresh; index 2 is refused with False.
        Assert.True(Run(lForm, "WriteTotal", CByte(1), CUInt(4321)))
        Click(lForm, "btnRefresh_Click")
        Assert.Equal("4321", lForm.txtTotal2Value.Text)
        Assert.False(Run(lForm, "WriteTotal", CByte(2), CUInt(1)))
    End Sub

    ''' <summary>
    ''' Save File as CSV and as WDA: both read the records of the module's record size (RCTY),
    ''' the WDA file keeping the time and the six input values of each.
    ''' </summary>
    <Fact>
    Public Sub SaveRecords_CsvAndWda()
        Dim lForm As MainForm = OpenUsb().MainDisp
        lForm.Show()
        Dim lError As String = ""
        Dim lCsv As String = Path.GetTempFileName() & ".csv"
        ' SaveFileCSV is public and is called directly, while SaveFileWDA is private and needs
        ' Run.
        Assert.True(lForm.SaveFileCSV(lCsv, lError, 12), lError)
        Dim lRows() As String = File.ReadAllText(lCsv).Split(New Char() {vbCr}, StringSplitOptions.RemoveEmptyEntries)
        ' The file has 13 lines for the 12 records, one more than the record count.
        Assert.Equal(13, lRows.Length)
        ' The six fields are the date, the time and the four input values that close the line.
        Assert.Equal(6, lRows(12).Split(","c).Length)
        Assert.EndsWith(",26.00,51.00,76.00,41.00", lRows(12))

        Dim lWda As String = Path.GetTempFileName() & ".wda"
        Assert.True(Run(lForm, "SaveFileWDA", lWda, lError, 12), lError)
        Dim lData() As Byte = File.ReadAllBytes(lWda)
        ' The record count is an Int32 placed 6 bytes before the end, and the last record's first
        ' value, 26, is a Single placed 22 bytes before the end.
        Assert.Equal(12, BitConverter.ToInt32(lData, lData.Length - 6))
        Assert.Equal(26.0F, BitConverter.ToSingle(lData, lData.Length - 22))
        ' With both digital inputs as statuses (on and off in every record), every record's status byte is 1.
        lForm.chkDi1.Checked = True : lForm.radDi1Status.Checked = True
        lForm.chkDi2.Checked = True : lForm.radDi2Status.Checked = True
        Assert.True(Run(lForm, "SaveFileWDA", lWda, lError, 12), lError)
        lData = File.ReadAllBytes(lWda)
        ' Records are 17 bytes apart, counted back from the end, and each status byte sits at
        ' Length − 7 − 17k, just before the count for k = 0; for the 12th record back (k = 11),
        ' that is Length − 194.
        Assert.Equal(Enumerable.Repeat(CByte(1), 12), Enumerable.Range(0, 12).Select(Function(k) lData(lData.Length - 7 - 17 * k)))
        File.Delete(lCsv)
        File.Delete(lWda)
    End Sub

    <Fact>
    Public Sub RtcForm_ReadsTheModuleClock()
        OpenLan()
        ' CurrentChannel is declared as the base channel type, and the assignment narrows it to
        ' the UDP channel that OpenLan set.
        Dim lUdp As bcChannelUDP = mConfig.CurrentChannel
        ' The module's clock is written directly before the form is shown; the range of a few
        ' seconds allows for the time that passes between the write and the form's read.
        Assert.True(lUdp.SendMessage(Text.Encoding.ASCII.GetBytes("#FFWRTC07EE031503102030" & "00" & vbCr)))
        mConfig.RTCDisp.Show()
        Assert.InRange(mConfig.RTCDisp.dtModule.Value, New Date(2030, 3, 21, 16, 32, 48), New Date(2030, 3, 21, 16, 32, 52))
    End Sub

    <Fact>
    Public Sub AiCompensate_WritesAndReadsBackTheChannel()
        Dim lForm As CompensateForm = OpenLan().CompDisp
        lForm.Show()
        lForm.numChCmp.Value = 2
        lForm.txtZeroCmp.Text = "0.25"
        lForm.brnWrCmp.PerformClick()
        ' Rows(1) is channel 2, because numChCmp counts from 1 and the analog rows from 0.
        Assert.Equal(0.25F, CType(ReadBack().GetPageDT("Analog_Info").Rows(1)("Zero_Compensate"), Single))
        Assert.Equal("50.00", lForm.txtAiValue.Text)
        ' Opened again while the module does not answer, the form shows the error and keeps its values.
        Dim lZero As String = lForm.txtZeroCmp.Text
        mConfig.CurrentChannel.Disconnect()
        ' Nothing answers at this address, so the read in the form's Load runs into its receive
        ' timeout.
        mConfig.CurrentChannel = New bcChannelUDP With {.IPAddress = "127.0.2.99", .PortNo = 8888}
        Assert.Equal({"Read AI compensation: Receive timeout."}, Answering(lForm, "CompensateForm_Load"))
        Assert.Equal(lZero, lForm.txtZeroCmp.Text)
    End Sub

    <Fact>
    Public Sub ModemForm_ClosingKeepsTheModemSettings()
        ' A new file has no channel, which is why the modem command button starts disabled.
        Dim lForm As ModemForm = NewFile().ModemDisp
        lForm.Show()
        Assert.False(lForm.btnStartCmd.Enabled)
        lForm.txtAccessPoint.Text = "internet"
        lForm.txtNTPServer.Text = "pool.ntp.org"
        lForm.Close()
        ' Register values are stored as hex text, two digits for each character, so the first 16
        ' digits hold the eight characters typed.
        Assert.Equal("696E7465726E6574", mConfig.RegData.Rows.Find(New Object() {"Network_Info", "Access_Point_Name"})("Reg_Value").ToString.Substring(0, 16))
        ' The NTP server ends up in the AICal_Info page and not in Network_Info.
        Assert.Equal("pool.ntp.org", mConfig.GetPageDT("AICal_Info").Rows(0)("NTP_Server"))
    End Sub

    <Fact>
    Public Sub UploadForm_PostsTheRecordsOfTempBin()
        NewFile()
        StartWebServer()
        Run(mConfig.MainDisp, "SetToNonBindingData")
        ' The upload reads temp.bin from the working folder, and one record line is enough to
        ' post; the Finally deletes the file even when the upload fails.
        File.WriteAllText("temp.bin", "00,00,0001,15,12,26,1.5,2.5,3.5,4.5" & vbCrLf)
        Try
            mConfig.UploadDisp.Show()
            mConfig.UploadDisp.btnUpload.PerformClick()
            ' The result is read from the status label, as the upload shows no message box.
            Assert.Equal("Upload data completely", mConfig.UploadDisp.tlsLabel.Text)
        Finally
            File.Delete("temp.bin")
        End Try
    End Sub

    <Fact>
    Public Sub Remote_OpensTheClientOfTheServer()
        Dim lForm As MainForm = NewFile().MainDisp
        StartWebServer()
        Click(lForm, "mnRemote_Click")
        ' The client is taken to be the form opened last, and the following assertion checks its
        ' type.
        Dim lClient As Form = Application.OpenForms.Cast(Of Form).Last
        Assert.Equal("frmClient", lClient.GetType.Name)
        ' The main window stays disabled while the client is open and is enabled again when the
        ' client closes.
        Assert.False(lForm.Enabled)
        Dim lDevices As TreeView = lClient.Controls.Find("trvDevInfo", True)(0)
        ' The tree fills while the test waits, so WaitFor pumps messages until the first node
        ' appears or 20 seconds pass.
        WaitFor(Function() lDevices.Nodes.Count > 0)
        Assert.Contains(lDevices.Nodes.Cast(Of TreeNode), Function(n) n.Text.StartsWith("Tank A"))
        lClient.Close()
        Assert.True(lForm.Enabled)
    End Sub

    ''' <summary>
    ''' The Calibrate tab's jobs, its handlers called directly: calibration access, read all
    ''' calibration, raw ADC value, the channel shown, and the RTC calibration.
    ''' </summary>
    <Fact>
    Public Sub CalibrateTab_AccessCalibrationAndRtcCalibration()
        Dim lForm As MainForm = OpenLan().MainDisp
        ' The tab stays out of the TabControl, but its controls and handlers still exist, so the
        ' handlers are called directly.
        Assert.False(lForm.tabMain.TabPages.Contains(lForm.CalibrateTab))
        Click(lForm, "btnAccess_Click")
        Assert.Equal("Release", lForm.btnAccess.Text)
        Assert.True(lForm.grpCal.Enabled)
        Click(lForm, "btnRdAllCal_Click")
        Assert.Equal("1", lForm.txtSpan100mV.Text)
        lForm.cbxGain.SelectedIndex = 1
        Click(lForm, "btnRdMaxRaw_Click")
        Assert.Equal("3795", lForm.txtMaxRaw.Text)
        lForm.numChannel.Value = 4
        ' Changing numChannel to 4 fills the pressure fields from the calibration that was already
        ' read, with no new read.
        Assert.Equal("1", lForm.txtSpanPresur.Text)

        Click(lForm, "btnGenClk_Click")
        Assert.Equal("Stop", lForm.btnGenClk.Text)
        lForm.txtFreq.Text = "511.99"
        Click(lForm, "btnCalRtc_Click")
        Click(lForm, "btnRdCalRtc_Click")
        Assert.Equal("5", lForm.txtCalRtc.Text)
    End Sub

    ''' <summary>
    ''' A second record period that starts inside the first is moved to the first's stop, and the
    ''' Record tab, which holds the pickers, is shown.
    ''' </summary>
    <Fact>
    Public Sub RecordPeriods_OverlapMovesStartAndShowsRecordTab()
        Dim lForm As MainForm = NewFile().MainDisp
        lForm.RecordMode.SelectedIndex = 0
        lForm.numTotalRec.Value = 2
        lForm.tmRecStart1.Value = Date.Today.AddHours(8)
        lForm.tmRecStop1.Value = Date.Today.AddHours(10)
        lForm.tmRecStart2.Value = Date.Today.AddHours(9)
        ' chkRecordInterval returns False when a period starts before the one before it stops; it
        ' moves that start to the earlier stop and selects the Record tab.
        Assert.False(Run(lForm, "chkRecordInterval"))
        Assert.Same(lForm.RecordTab, lForm.tabMain.SelectedTab)
        Assert.Equal(10, lForm.tmRecStart2.Value.Hour)
    End Sub

    ' All pages come back but SystemInfo, the module's own (the file has the model name there).
    <Fact>
    Public Sub ExportThenImport_GivesBackTheValues()
        Dim lForm As MainForm = NewFile().MainDisp
        Dim lFile As String = TempFile(".cfg")
        lForm.svRec.InitialDirectory = Path.GetTempPath()
        lForm.opnRec.InitialDirectory = Path.GetTempPath()
        lForm.txtHostName.Text = "server.example"
        ' The Save dialog gets lFile; only message-box texts are recorded, so the dialog adds
        ' nothing to the list.
        Assert.Equal({"Export config file complete"}, Answering(lForm, "mnExport_Click", lFile))
        ' This snapshot of every page after the export is what the import must give back, after
        ' the three values are changed below.
        Dim lExported As DataSet = mConfig.DS.Copy()
        mConfig.GetPageDT("Network_Info").Rows(0)("Remote_Host") = "other.example"
        mConfig.GetPageDT("Record_ITV").Rows(0)("Interval") = 300
        mConfig.GetPageDT("Digital_Info").Rows(1)("Name") = "Level"
        Assert.Equal({"Import config file complete"}, Answering(lForm, "mnImport_Click", lFile))
        ' SystemInfo is skipped because the module's own page is not taken from the file.
        For Each lPage As DataTable In mConfig.DS.Tables.Cast(Of DataTable).Where(Function(t) t.TableName <> "SystemInfo")
            Assert.Equal(lExported.Tables(lPage.TableName).Rows.Cast(Of DataRow).SelectMany(Function(r) r.ItemArray), lPage.Rows.Cast(Of DataRow).SelectMany(Function(r) r.ItemArray))
        Next
        Assert.Equal("server.example", lForm.txtHostName.Text)

        ' A file cut short, here without its tags, is refused.
        File.WriteAllBytes(lFile, File.ReadAllBytes(lFile).Take(1088).ToArray())
        Assert.Equal({"Error: Config file is incomplete"}, Answering(lForm, "mnImport_Click", lFile))
        File.Delete(lFile)
    End Sub

    ' File > Write and File > Read run the toolbar's Write and Read, tags included.
    <Fact>
    Public Sub FileWrite_ClearsTheRecordsOnRequestThenSavesTheTags_FileReadShowsThem()
        Dim lForm As MainForm = OpenUsb().MainDisp
        lForm.txtDi1Name.Text = "Pump"
        lForm.chkBattEn.Checked = True
        lForm.txtBattName.Text = "Battery"
        ' The three boxes come in this order, and since every question is answered yes, the
        ' records are cleared before the config is saved.
        Assert.Equal({"Do you want to write register?", "There are some data in module. Do you want to clear them before writing config?", "Save config completely"}, Answering(lForm, Nothing, xItem:=lForm.mnWrite))
        Assert.StartsWith("RNUM>00000000", Frame("RNUM"))
        Dim lModule As HwConfigBase = ReadBack()
        Assert.Equal("Pump", lModule.GetPageDT("Digital_Info").Rows(0)("Name"))
        ' The third tag row holds the battery tag that chkBattEn and txtBattName fill.
        Assert.Equal("Battery", lModule.GetPageDT("TagInfo").Rows(2)("name"))
        lForm.chkBattEn.Checked = False
        Assert.Equal({"Do you want to read register?", "Read config completely"}, Answering(lForm, Nothing, xItem:=lForm.mnRead))
        Assert.True(lForm.chkBattEn.Checked)
    End Sub

    ' The explorer's Set default (or Load data from file) shows the new values in the open window.
    <Fact>
    Public Sub SetDefault_ShowsTheDefaultsInTheOpenWindow()
        Dim lForm As MainForm = NewFile().MainDisp
        Dim lDefault As String = lForm.txtHostName.Text
        lForm.txtHostName.Text = "server.example"
        Assert.True(mConfig.SetToDefaultConfig(), mConfig.ErrMessage)
        Assert.Equal(lDefault, lForm.txtHostName.Text)
    End Sub

    <Fact>
    Public Sub NetworkCommands_CreateEditAndUploadSaveTheirLogs()
        Dim lForm As MainForm = OpenLan().MainDisp
        lForm.svRec.InitialDirectory = Path.GetTempPath()
        ' The values go straight into the page table and skip the form, so only UpdateRegData and
        ' WriteNetwork take them to the module.
        With mConfig.GetPageDT("Network_Info").Rows(0)
            .Item("Access_Point_Name") = "internet"
            .Item("Remote_Host") = "server.example"
            .Item("Group_Name") = "demo"
        End With
        Assert.True(mConfig.UpdateRegData() AndAlso mConfig.DoRegProg("WriteNetwork", ""), mConfig.ErrMessage)
        Dim lJobs() As String = {"Create device", "Edit device", "Upload data"}
        ' The command's index picks its texts: for i = 1 the question is "Do you want to edit
        ' device?" and the log must contain "END OF EDIT DEVICE".
        For i As Integer = 0 To 2
            lForm.cbxCommand.SelectedIndex = i
            Dim lFile As String = TempFile(".txt")
            Assert.Equal({"Do you want to " & lJobs(i).ToLower & "?", lJobs(i) & " completely. Do you want to save it?", "Save file completely"}, Answering(lForm, "btnStartCmd_Click", lFile))
            Assert.Contains("END OF " & lJobs(i).ToUpper, File.ReadAllText(lFile))
            File.Delete(lFile)
        Next
    End Sub

    <Fact>
    Public Sub MonitorReadLog_ShowsAndSavesTheLog()
        Dim lForm As MainForm = OpenLan().MainDisp
        lForm.svRec.InitialDirectory = Path.GetTempPath()
        ' SVCR adds an entry to the module's log, and the saved log must end with that entry.
        Assert.Equal("SVCR>OK", Frame("SVCR").Trim)
        Dim lFile As String = TempFile(".txt")
        Assert.Equal({"Read logger state complete. Do you want to save it?", "Save file completely"}, Answering(lForm, "btnRdLog_Click", lFile))
        Assert.EndsWith(" CONFIG SAVED", File.ReadAllText(lFile).TrimEnd)
        File.Delete(lFile)
    End Sub

    <Fact>
    Public Sub MonitorClearLog_EmptiesTheLog()
        Assert.Equal({"Do you want to clear all logger state?", "Clear all logger state successful"}, Answering(OpenLan().MainDisp, "btnClrLog_Click"))
        ' After the clear, the module's log count reads as zero.
        Assert.StartsWith("LGNM>00000000", Frame("LGNM"))
    End Sub

    <Fact>
    Public Sub MonitorClearRecords_ClearsTheRecords()
        Dim lForm As MainForm = OpenLan().MainDisp
        Assert.Equal({"Do you want to clear all records?", "Clear all records successful"}, Answering(lForm, "btnClrRec_Click"))
        Assert.StartsWith("RNUM>00000000", Frame("RNUM"))
        Assert.Equal("0", lForm.txtNumRec.Text)
        ' Save File then finds no record and still lets the module record again (CREC01).
        Dim lSent As New SentFrames(mConfig.CurrentChannel)
        mConfig.CurrentChannel = lSent.GetTransparentProxy
        Assert.Equal({"Record data is empty"}, Answering(lForm, "btnSvCsv_Click"))
        ' Recording is stopped (CREC00), the count is read (RNUM), and recording is started again
        ' (CREC01) even though no records were found.
        Assert.Equal({"#FFCREC00", "#FFRNUM", "#FFCREC01"}, lSent.Frames)
    End Sub

    <Fact>
    Public Sub MonitorModemSignal_ReadsTheSignalAndTurnsTheModemOff()
        Dim lForm As MainForm = OpenLan().MainDisp
        Assert.Equal({"Read modem completely"}, Answering(lForm, "btnRdSignal_Click"))
        Assert.Equal("HOME NETWORK", lForm.txtRegist.Text)
        Assert.Equal("21.00", lForm.txtSignal.Text)
        ' After the signal read, CREG answers with ERROR, which shows that the modem was turned
        ' off.
        Assert.Equal("CREG>ERROR", Frame("CREG").Trim)
    End Sub

    <Fact>
    Public Sub About_ShowsTheModel()
        Dim lModel As String = Nothing
        ' The About form is not a message box, so xFill reads its model label before OK is
        ' clicked, and the list of texts stays empty.
        Assert.Empty(Answering(NewFile().MainDisp, "mnAbout_Click", xFill:=Sub(f) lModel = f.Controls("lbModelName").Text))
        Assert.Equal("CL32", lModel)
    End Sub

    ' The handler opens the file from the program's folder, bin (the test runner's is elsewhere).
    <Fact>
    Public Sub Help_TheHelpFileIsWhereTheHandlerLooks()
        Dim lForm As MainForm = NewFile().MainDisp
        Answering(lForm, "mnHelp_Click")
        ' The handler's file name is read from the private field InitialFileHelp, so the test
        ' checks the very file the handler opens.
        Dim lFile As String = GetType(MainForm).GetField("InitialFileHelp", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(lForm)
        Assert.True(File.Exists(MainForm.GetAppPath() & "\CL32\Help\" & lFile), lFile)
    End Sub

    <Fact>
    Public Sub RtcForm_WritesTheChosenTimeThenSyncs()
        Dim lForm As RTCForm = OpenLan().RTCDisp
        lForm.Show()
        lForm.dtModule.Value = New Date(2031, 5, 6, 7, 8, 9)
        Assert.Equal({"Do you want to write module time?"}, Answering(lForm, "btnWrTime_Click"))
        Assert.StartsWith("RRTC>07EF0506020708", Frame("RRTC"))
        Assert.Equal({"Do you want to write module time?"}, Answering(lForm, "btnSync_Click"))
        ' Sync sets the module to the PC's clock; only the year, month and day are compared, so
        ' the seconds that pass do not matter.
        Assert.StartsWith(String.Format("RRTC>{0:X4}{1:X2}{2:X2}", Now.Year, Now.Month, Now.Day), Frame("RRTC"))
    End Sub

    <Fact>
    Public Sub TotalizerDataType_WritesTheChosenType()
        Dim lForm As MainForm = OpenLan().MainDisp
        ' The two characters after "RCTY>" are the module's current type; the Finally writes them
        ' back, so later tests find the type they expect.
        Dim lType As String = Frame("RCTY").Substring(5, 2)
        Try
            ' frmDataType is not a message box, so xFill checks radFloat and Answering clicks OK;
            ' the float type then reads back as 01.
            Assert.Equal({"Write Totalized data type have been completed"}, Answering(lForm, "TotalizerDataTypeToolStripMenuItem_Click", xFill:=Sub(f) CType(f, frmDataType).radFloat.Checked = True))
            Assert.StartsWith("RCTY>01", Frame("RCTY"))
        Finally
            Frame("WCTY" & lType)
        End Try
    End Sub

End Class

' xunit's own order (by unique id), but the tests that clear a module's records run last.
Public Class RecordsClearedLast
    Implements ITestCaseOrderer
    Public Function OrderTestCases(Of T As ITestCase)(xCases As IEnumerable(Of T)) As IEnumerable(Of T) Implements ITestCaseOrderer.OrderTestCases
        ' Ordering by a Boolean puts False before True, so tests whose names contain
        ' "ClearsTheRecords" (MonitorClearRecords and FileWrite here) run after the tests that
        ' expect the module's 12 records; within each group, tests are sorted by unique id,
        ' compared ordinally.
        Return xCases.OrderBy(Function(c) c.TestMethod.Method.Name.Contains("ClearsTheRecords")).ThenBy(Function(c) c.UniqueID, StringComparer.Ordinal).ToList
    End Function
End Class
