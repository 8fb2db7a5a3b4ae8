Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports MELVANEX
Imports GARVEFEN.CL29
Imports CL29Config = GARVEFEN.CL29.CL29
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The CL29 plug-in's jobs as the explorer joins it: a module of the device stand-in (a CL29 on
''' USB and three on LAN, see devices.txt) or a new CL29 file, its forms made by OnLoaded. Modal
''' boxes and file dialogs are answered by a timer (Answering); the Calibrate tab's handlers are
''' called directly, as its gate stays closed.
''' </summary>
Public Class CL29Tests
    Implements IDisposable

    Private mGarveFen As New bpGarveFen
    Private mConfig As CL29Config
    Private mServer As Process

#Region "Helpers"
    Public Sub New()
        ' Each test builds a fresh explorer object on the garvefen.cnf settings file, named
        ' relative to the working folder. The assertion message is the explorer's own error text,
        ' so a missing or unreadable file shows why InitData failed.
        Assert.True(mGarveFen.InitData(New cDaConn(DataProviderType.OleDb, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=garvefen.cnf;Persist Security Info=False", 1000)), mGarveFen.ErrMessage)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If mConfig IsNot Nothing Then
            ' These are the five forms that adding the config to the list creates. They are
            ' disposed before the config leaves the list, so no open form of one test is still
            ' found in Application.OpenForms by the next.
            For Each lForm As Form In New Form() {mConfig.MainDisp, mConfig.RTCDisp, mConfig.CompDisp, mConfig.ModemDisp, mConfig.UploadDisp}
                lForm.Dispose()
            Next
            mGarveFen.RemoveHwConfigFromList(mConfig)
        End If
        ' Only tests that called StartWebServer set mServer. Killing it frees its port and ends
        ' the process that the test started.
        If mServer IsNot Nothing Then mServer.Kill()
    End Sub

    ''' <summary>
    ''' A module found by the explorer's USB search (or, with a UDP channel, its LAN search): its
    ''' config read and added to the list, which makes the plug-in's forms.
    ''' </summary>
    Private Function Open(xChannel As bcChannel) As CL29Config
        mConfig = mGarveFen.NewHwConfig("CL29-1.00.XX")
        mConfig.CurrentChannel = xChannel
        mConfig.StationNo = 255
        ' The read must come before AddHwConfigToList, because adding to the list builds the
        ' forms, and they are then filled from the values just read from the module.
        Assert.True(mConfig.ReadConfig(""), mConfig.ErrMessage)
        mGarveFen.AddHwConfigToList(mConfig)
        Return mConfig
    End Function

    Private Function OpenUsb() As CL29Config
        ' The first COM port whose DeviceName is not empty is taken. If no such port is listed,
        ' the (0) index throws before any test code runs.
        Dim lUsb As bcChannelUSB = mGarveFen.CreateChannelUSB(mGarveFen.CreateCOMPortList().Select("DeviceName<>''")(0)("PortName"))
        Assert.True(lUsb.Connect(), lUsb.ErrMessage)
        Return Open(lUsb)
    End Function

    ' LAN module xModule of devices.txt: 1 for Write's clear, 2 for the two clears, 0 for the rest.
    Private Function OpenLan(Optional xModule As Integer = 0) As CL29Config
        Dim lIP() As String = Environment.GetEnvironmentVariable("GARVEFEN_TEST_LAN").Split("."c)
        ' The module number is added to the last octet of the base address in GARVEFEN_TEST_LAN.
        ' For example, a last octet of 10 with xModule 2 gives 12. The clearing tests thus use
        ' their own modules and leave the records and log that the other tests read.
        lIP(3) = CStr(CInt(lIP(3)) + xModule)
        Dim lLan As New bcChannelUDP With {.IPAddress = String.Join(".", lIP), .PortNo = 8888}
        Assert.True(lLan.Connect())
        Return Open(lLan)
    End Function

    ''' <summary>
    ''' File > New Config File > CL29.
    ''' </summary>
    Private Function NewFile() As CL29Config
        mConfig = mGarveFen.NewHwConfig("CL29-1.00.XX")
        mGarveFen.AddHwConfigToList(mConfig)
        Return mConfig
    End Function

    ''' <summary>
    ''' Runs a private method or handler of a plug-in form.
    ''' </summary>
    Private Shared Function Run(xForm As Object, xName As String, ParamArray xArgs() As Object) As Object
        Try
            ' The handler is found by name among the form's private instance methods. Unwrapping
            ' TargetInvocationException lets an assertion or error inside the handler reach xUnit
            ' as itself.
            Return xForm.GetType.GetMethod(xName, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(xForm, xArgs)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Private Shared Sub Click(xForm As Object, xHandler As String)
        ' Handlers get Nothing as sender, so this only suits handlers that do not look at their
        ' sender.
        Run(xForm, xHandler, Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Runs a handler while a timer answers each modal window it opens: a message box (its text
    ''' kept) with OK/Yes, the About box (its model kept) with OK, a file dialog with xPath.
    ''' </summary>
    Private Shared Function Answering(xForm As Object, xHandler As String, Optional xPath As String = Nothing) As List(Of String)
        Dim lBoxes As New List(Of String)
        Dim lMain As MainForm = TryCast(xForm, MainForm)
        If lMain IsNot Nothing Then
            ' Both dialogs of MainForm start in the temp folder. The full temp path typed in by
            ' the timer then matches the folder the dialog shows.
            lMain.svRec.InitialDirectory = Path.GetTempPath()
            lMain.opnRec.InitialDirectory = Path.GetTempPath()
        End If
        Dim lAnswered As New List(Of Form)
        ' A Windows Forms timer ticks on the UI thread and keeps ticking inside the message loop
        ' of a modal ShowDialog. That lets it click the boxes that the handler, run on the same
        ' thread, is waiting on.
        Dim lTimer As New Timer With {.Interval = 100}
        AddHandler lTimer.Tick, Sub()
            ' lAnswered keeps a box that is still closing after its click from being handled twice
            ' on the next tick, which would record its text twice.
            For Each lBox As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible AndAlso Not lAnswered.Contains(f)).ToList
                lAnswered.Add(lBox)
                If lBox.GetType.Name = "MessageBoxForm" Then
                    ' The message box form keeps its text in a private field, read by reflection.
                    ' The list of texts thus gives the order in which the handler showed its
                    ' boxes.
                    lBoxes.Add(lBox.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(lBox))
                ElseIf TypeOf lBox Is AboutForm Then
                    lBoxes.Add("About " & CType(lBox, AboutForm).lbModelName.Text)
                Else
                    ' Any other modal window is taken as a file dialog. Its file-name box is the
                    ' editable ComboBox of exactly that type, and xPath is typed into it.
                    lBox.Controls.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = xPath
                End If
                ' The first button captioned OK, Yes, Save or Open is clicked, so every question
                ' is answered yes and every dialog accepted. A box with none of these makes First
                ' throw inside the tick.
                lBox.Controls.OfType(Of Button).First(Function(b) {"OK", "Yes", "Save", "Open"}.Contains(b.Text)).PerformClick()
            Next
        End Sub
        lTimer.Start()
        Try
            Click(xForm, xHandler)
        Finally
            ' The timer is disposed even when the handler throws, so it cannot answer a box opened
            ' later by another test.
            lTimer.Dispose()
        End Try
        Return lBoxes
    End Function

    Private Function Frame(xFrame As String) As String
        ' Frames are sent as ASCII, ending in a carriage return. The raw reply is returned, and
        ' the tests check its start: "RNUM>" for #FFRNUM, for example.
        mConfig.CurrentChannel.SendMessage(Text.Encoding.ASCII.GetBytes(xFrame & vbCr))
        Return Text.Encoding.ASCII.GetString(mConfig.CurrentChannel.GetByteData())
    End Function

    Private Shared Function TempName(xExtension As String) As String
        ' The "N" format gives 32 hex digits with no dashes, so each call names a new file in the
        ' temp folder.
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N") & xExtension)
    End Function

    ''' <summary>
    ''' The module's registers as a fresh read of a new config finds them.
    ''' </summary>
    Private Function ReadBack() As HwConfigBase
        ' The new config is never added to the list, so no forms are built and mConfig's tables
        ' are left alone. It shares the channel, so its pages hold what the module itself now
        ' stores.
        Dim lConfig As HwConfigBase = mGarveFen.NewHwConfig("CL29-1.00.XX")
        lConfig.CurrentChannel = mConfig.CurrentChannel
        lConfig.StationNo = 255
        Assert.True(lConfig.ReadConfig(""), lConfig.ErrMessage)
        Return lConfig
    End Function

    Private Shared Sub WaitFor(xDone As Func(Of Boolean))
        ' Polls for at most 20 seconds. On timeout it returns without failing, so the caller's
        ' next assertion reports the failure.
        Dim lEnd As DateTime = DateTime.Now.AddSeconds(20)
        Do Until xDone() OrElse DateTime.Now > lEnd
            ' DoEvents lets timers, form events and cross-thread updates run while the test thread
            ' waits.
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>
    ''' The web-server stand-in on a free port; its address goes into the Network tab.
    ''' </summary>
    Private Sub StartWebServer()
        ' Listening on port 0 lets the system pick a free port. The listener is stopped at once,
        ' so the server process can bind that port.
        Dim lListener As New TcpListener(IPAddress.Loopback, 0)
        lListener.Start()
        Dim lPort As Integer = CType(lListener.LocalEndpoint, IPEndPoint).Port
        lListener.Stop()
        mServer = Process.Start(New ProcessStartInfo("python3", "../stubs/webserver.py --path remote --port " & lPort) With {.UseShellExecute = False})
        ' The server is taken as ready once a TCP connection to its port succeeds. Until then,
        ' connection refusals count as not yet.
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
#End Region

    <Fact>
    Public Sub ReadOnLoad_ShowsTheModuleSettings()
        Dim lForm As MainForm = OpenLan().MainDisp
        ' The page value is changed before Show, yet numPort shows 80 afterwards. So showing the
        ' form reads the module again instead of using the table already loaded.
        mConfig.GetPageDT("Network_Info").Rows(0)("Remote_Port") = 1234
        lForm.Show()
        ' NumericUpDown.Value is a Decimal, so the expected value is written as 80D.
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
        lForm.chkSignalEn.Checked = False
        lForm.txtTotalName1.Text = "Volume"
        ' The path runs form, then page tables (SetToNonBindingData copies the controls that are
        ' not data-bound), then register data (UpdateRegData), then the module, one register
        ' program per tab.
        Run(lForm, "SetToNonBindingData")
        Assert.True(mConfig.UpdateRegData(), mConfig.ErrMessage)
        For Each lProg As String In {"WriteNetwork", "WriteDigital", "WriteAnalog", "WriteCalendar", "WriteTag"}
            Assert.True(mConfig.DoRegProg(lProg, ""), mConfig.ErrMessage)
        Next

        Dim lModule As HwConfigBase = ReadBack()
        Assert.Equal("Flow", lModule.GetPageDT("Digital_Info").Rows(0)("Name"))
        Assert.Equal("server.example", lModule.GetPageDT("Network_Info").Rows(0)("Remote_Host"))
        ' "/data/log/" comes back as "data/log": the leading and trailing slashes are not kept in
        ' the module.
        Assert.Equal("data/log", lModule.GetPageDT("Network_Info").Rows(0)("Path"))
        ' &H7E is 0111 1110 in binary. The lowest bit is off once Sunday is unchecked, and the
        ' next six are on.
        Assert.Equal(&H7E, CInt(lModule.GetPageDT("Record_Ctrl").Rows(0)("Record_Day_Week")))
        ' "5 minute" is kept as 300, that is 5 × 60 seconds.
        Assert.Equal(300, CInt(lModule.GetPageDT("Record_ITV").Rows(0)("Interval")))
        Assert.Equal(1, CInt(lModule.GetPageDT("Upload_Ctrl").Rows(0)("Upload_Mode")))
        Assert.Equal(0, CInt(lModule.GetPageDT("TagInfo").Rows(3)("ctrl")))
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

    ''' <summary>
    ''' Save File as CSV and as WDA with the battery tag off: the module then records only the
    ''' enabled tags, both read records of its record size (RCTY), the CSV row holding the
    ''' enabled tags and the WDA file the time and the six input values of each record.
    ''' </summary>
    <Fact>
    Public Sub SaveRecords_CsvAndWdaOfTheEnabledTags()
        Dim lForm As MainForm = OpenUsb().MainDisp
        lForm.Show()
        ' The battery tag is turned off and written to the module before Refresh, so the records
        ' read afterwards have the record size of the enabled tags only.
        lForm.chkBattEn.Checked = False
        Run(lForm, "SetToNonBindingData")
        Assert.True(mConfig.UpdateRegData(), mConfig.ErrMessage)
        Assert.True(mConfig.DoRegProg("WriteTag", ""), mConfig.ErrMessage)
        Click(lForm, "btnRefresh_Click")
        Dim lError As String = ""
        Dim lCsv As String = Path.GetTempFileName() & ".csv"
        Assert.True(lForm.SaveFileCSV(lCsv, lError, 12), lError)
        Dim lRows() As String = File.ReadAllText(lCsv).Split(New Char() {vbCr}, StringSplitOptions.RemoveEmptyEntries)
        ' Split on carriage returns only, with empty entries dropped, the file gives 13 rows, one
        ' more than the 12 records asked for.
        Assert.Equal(13, lRows.Length)
        Assert.EndsWith(",26.00,51.00,76.00,41.00,1201,341,21.00", lRows(12))

        Dim lWda As String = Path.GetTempFileName() & ".wda"
        Assert.True(Run(lForm, "SaveFileWDA", lWda, lError, 12), lError)
        Dim lData() As Byte = File.ReadAllBytes(lWda)
        ' The record count is the Int32 six bytes from the end of the WDA file, and the last
        ' record's first value is the Single 22 bytes from the end.
        Assert.Equal(12, BitConverter.ToInt32(lData, lData.Length - 6))
        Assert.Equal(26.0F, BitConverter.ToSingle(lData, lData.Length - 22))
        ' With both digital inputs as statuses (on and off in every record), every record's status byte is 1.
        lForm.chkDi1.Checked = True : lForm.radDi1Status.Checked = True
        lForm.chkDi2.Checked = True : lForm.radDi2Status.Checked = True
        Assert.True(Run(lForm, "SaveFileWDA", lWda, lError, 12), lError)
        lData = File.ReadAllBytes(lWda)
        ' Records are 17 bytes apart counting back from the end: k = 0 reads the byte at Length −
        ' 7, k = 1 the byte at Length − 24, up to k = 11 for the first of the 12 records.
        Assert.Equal(Enumerable.Repeat(CByte(1), 12), Enumerable.Range(0, 12).Select(Function(k) lData(lData.Length - 7 - 17 * k)))
        File.Delete(lCsv)
        File.Delete(lWda)
    End Sub

    <Fact>
    Public Sub RtcForm_ReadsTheModuleClock()
        OpenLan()
        Dim lUdp As bcChannelUDP = mConfig.CurrentChannel
        ' The module clock is set straight through the channel before the form opens, so the time
        ' on the form can only come from reading the module on Show.
        Assert.True(lUdp.SendMessage(Text.Encoding.ASCII.GetBytes("#FFWRTC07EE031503102030" & "00" & vbCr)))
        mConfig.RTCDisp.Show()
        ' The window is 48 to 52 seconds, which allows for the module clock running between the
        ' write and the form's read.
        Assert.InRange(mConfig.RTCDisp.dtModule.Value, New Date(2030, 3, 21, 16, 32, 48), New Date(2030, 3, 21, 16, 32, 52))
    End Sub

    <Fact>
    Public Sub AiCompensate_WritesAndReadsBackTheChannel()
        Dim lForm As CompensateForm = OpenLan().CompDisp
        lForm.Show()
        lForm.numChCmp.Value = 2
        lForm.txtZeroCmp.Text = "0.25"
        lForm.brnWrCmp.PerformClick()
        ' numChCmp 2 is the second row (index 1) of Analog_Info. It is read back from the module
        ' by a new config, not taken from the form.
        Assert.Equal(0.25F, CType(ReadBack().GetPageDT("Analog_Info").Rows(1)("Zero_Compensate"), Single))
        Assert.Equal("50.00", lForm.txtAiValue.Text)
        ' Opened again while the module does not answer, the form shows the error and keeps its values.
        Dim lZero As String = lForm.txtZeroCmp.Text
        mConfig.CurrentChannel.Disconnect()
        ' The new channel is never connected and nothing answers at its address, so the form's
        ' load runs into a receive timeout.
        mConfig.CurrentChannel = New bcChannelUDP With {.IPAddress = "127.0.2.99", .PortNo = 8888}
        Assert.Equal({"Read AI compensation: Receive timeout."}, Answering(lForm, "CompensateForm_Load"))
        Assert.Equal(lZero, lForm.txtZeroCmp.Text)
    End Sub

    <Fact>
    Public Sub ModemForm_ClosingKeepsTheModemSettings()
        Dim lForm As ModemForm = NewFile().ModemDisp
        lForm.Show()
        ' A new file has no module behind it, so the command button stays disabled.
        Assert.False(lForm.btnStartCmd.Enabled)
        lForm.txtAccessPoint.Text = "internet"
        lForm.txtNTPServer.Text = "pool.ntp.org"
        lForm.Close()
        ' Register values are kept as hex text, two digits per character. The first 16 digits hold
        ' the eight characters of "internet": i is 69 and n is 6E in ASCII.
        Assert.Equal("696E7465726E6574", mConfig.RegData.Rows.Find(New Object() {"Network_Info", "Access_Point_Name"})("Reg_Value").ToString.Substring(0, 16))
        ' The NTP server typed on the modem form is expected in the AICal_Info page, not in
        ' Network_Info.
        Assert.Equal("pool.ntp.org", mConfig.GetPageDT("AICal_Info").Rows(0)("NTP_Server"))
    End Sub

    <Fact>
    Public Sub UploadForm_PostsTheRecordsOfTempBin()
        NewFile()
        StartWebServer()
        ' The upload reads the server address from the page tables, so the fields that
        ' StartWebServer filled on MainDisp are copied there first.
        Run(mConfig.MainDisp, "SetToNonBindingData")
        ' The upload sends the lines of temp.bin in the working folder. Tests run one at a time,
        ' so only one of them writes this file at a time.
        File.WriteAllText("temp.bin", "00,00,0001,15,12,26,1.5,2.5,3.5,4.5" & vbCrLf)
        Try
            mConfig.UploadDisp.Show()
            mConfig.UploadDisp.btnUpload.PerformClick()
            Assert.Equal("Upload data completely", mConfig.UploadDisp.tlsLabel.Text)
        Finally
            File.Delete("temp.bin")
        End Try
    End Sub

    ''' <summary>
    ''' A server that keeps the connection open after its answer, as the Keep-Alive that the
    ''' upload asks for lets it: the upload ends on the answer, not on a closed connection.
    ''' </summary>
    <Fact>
    Public Sub UploadForm_EndsOnTheAnswerOfAKeepAliveServer()
        NewFile()
        Dim lListener As New TcpListener(IPAddress.Loopback, 0)
        lListener.Start()
        Dim lOpen As New List(Of TcpClient)
        Dim lServer As New Threading.Thread(Sub()
                                                 Try
                                                     Do
                                                         Dim lClient As TcpClient = lListener.AcceptTcpClient()
                                                         lOpen.Add(lClient)
                                                         Dim lStream As NetworkStream = lClient.GetStream()
                                                         ' The client keeps its connection open, so Read
                                                         ' would never return 0. The one-second timeout ends
                                                         ' the request read with an IOException, and the
                                                         ' answer is then sent.
                                                         lStream.ReadTimeout = 1000
                                                         Dim lBuffer(4095) As Byte
                                                         Try
                                                             Do While lStream.Read(lBuffer, 0, lBuffer.Length) > 0
                                                             Loop
                                                         Catch ex As IOException
                                                         End Try
                                                         ' Content-Length 10 is the length of "Ok:UDTTG,1".
                                                         ' The connection stays open after the answer, so the
                                                         ' upload can finish only by reading that answer.
                                                         Dim lReply() As Byte = Text.Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: 10" & vbCrLf & "Connection: keep-alive" & vbCrLf & vbCrLf & "Ok:UDTTG,1")
                                                         lStream.Write(lReply, 0, lReply.Length)
                                                     Loop
                                                 Catch ex As SocketException
                                                 End Try
                                             End Sub) With {.IsBackground = True}
        lServer.Start()
        With mConfig.MainDisp
            .txtHostName.Text = "127.0.0.1"
            .numPort.Value = CType(lListener.LocalEndpoint, IPEndPoint).Port
            .txtPath.Text = "remote"
        End With
        Run(mConfig.MainDisp, "SetToNonBindingData")
        File.WriteAllText("temp.bin", "00,00,0001,15,12,26,1.5,2.5,3.5,4.5" & vbCrLf)
        Dim lStart As DateTime = DateTime.Now
        Try
            mConfig.UploadDisp.Show()
            mConfig.UploadDisp.btnUpload.PerformClick()
            Assert.Equal("Upload data completely", mConfig.UploadDisp.tlsLabel.Text)
            ' The 30-second bound fails the test if the upload waited for the connection to close
            ' instead of ending on the answer.
            Assert.True(DateTime.Now - lStart < TimeSpan.FromSeconds(30))
        Finally
            File.Delete("temp.bin")
            lListener.Stop()
            lOpen.ForEach(Sub(c) c.Close())
        End Try
    End Sub

    <Fact>
    Public Sub Remote_OpensTheClientOfTheServer()
        Dim lForm As MainForm = NewFile().MainDisp
        StartWebServer()
        Click(lForm, "mnRemote_Click")
        ' The client window is expected as the most recently opened form. MainForm stays disabled
        ' while it is open and is enabled again when it closes.
        Dim lClient As Form = Application.OpenForms.Cast(Of Form).Last
        Assert.Equal("frmClient", lClient.GetType.Name)
        Assert.False(lForm.Enabled)
        Dim lDevices As TreeView = lClient.Controls.Find("trvDevInfo", True)(0)
        WaitFor(Function() lDevices.Nodes.Count > 0)
        Assert.Contains(lDevices.Nodes.Cast(Of TreeNode), Function(n) n.Text.StartsWith("Well 1"))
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
        ' The Calibrate tab is not among the pages, so its controls are reached only through the
        ' handlers and fields.
        Assert.False(lForm.tabMain.TabPages.Contains(lForm.CalibrateTab))
        Click(lForm, "btnAccess_Click")
        Assert.Equal("Release", lForm.btnAccess.Text)
        Assert.True(lForm.grpCal.Enabled)
        Click(lForm, "btnRdAllCal_Click")
        Assert.Equal("1", lForm.txtSpan100mV.Text)
        lForm.cbxGain.SelectedIndex = 1
        Click(lForm, "btnRdMaxRaw_Click")
        Assert.Equal("3795", lForm.txtMaxRaw.Text)
        ' A gain typed in, not picked from the list, is asked for again: nothing is read.
        lForm.numChannel.Value = 2
        ' SelectedIndex −1 with typed text is a gain not picked from the list. The handler then
        ' shows its message and leaves txtMaxRaw empty.
        lForm.cbxGain.SelectedIndex = -1
        lForm.cbxGain.Text = "2 V"
        lForm.txtMaxRaw.Text = ""
        Assert.Equal({"Please select gain before value"}, Answering(lForm, "btnRdMaxRaw_Click"))
        Assert.Equal("", lForm.txtMaxRaw.Text)
        lForm.numChannel.Value = 4
        ' Switching to channel 4 shows that channel's span from the values btnRdAllCal already
        ' read, with no further read.
        Assert.Equal("1", lForm.txtSpanPresur.Text)

        Click(lForm, "btnGenClk_Click")
        ' The caption turns to Stop while the module puts out its clock, and the frequency
        ' measured from it is typed in before calibrating.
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
        Assert.False(Run(lForm, "chkRecordInterval"))
        Assert.Same(lForm.RecordTab, lForm.tabMain.SelectedTab)
        Assert.Equal(10, lForm.tmRecStart2.Value.Hour)
    End Sub

    ' An exported file imported after a change brings the settings back, as a second export shows.
    <Fact>
    Public Sub ExportThenImport_BringsTheSettingsBack()
        Dim lForm As MainForm = OpenLan().MainDisp
        Dim lFiles() As String = {TempName(".cfg"), TempName(".cfg")}
        lForm.txtHostName.Text = "server.example"
        Assert.Equal({"Export config file complete"}, Answering(lForm, "mnExport_Click", lFiles(0)))
        lForm.txtHostName.Text = "other.example"
        Run(lForm, "SetToNonBindingData")
        Assert.Equal({"Import config file complete"}, Answering(lForm, "mnImport_Click", lFiles(0)))
        Assert.Equal("server.example", mConfig.GetPageDT("Network_Info").Rows(0)("Remote_Host"))
        Answering(lForm, "mnExport_Click", lFiles(1))
        ' An export is 1088 bytes. The second export, taken after the import, is identical byte
        ' for byte, so the import restored every exported setting.
        Assert.Equal(1088, File.ReadAllBytes(lFiles(0)).Length)
        Assert.Equal(File.ReadAllBytes(lFiles(0)), File.ReadAllBytes(lFiles(1)))
        Array.ForEach(lFiles, AddressOf File.Delete)
    End Sub

    <Fact>
    Public Sub Write_ClearsTheRecordsWhenAskedThenWritesAndSaves()
        Dim lForm As MainForm = OpenLan(1).MainDisp
        lForm.txtDeviceName.Text = "Well 7"
        ' Module 1 holds records, so Write asks to clear them. Answering answers yes to both
        ' questions, and the module ends with no records.
        Assert.Equal({"Do you want to write register?", "There are some data in module. Do you want to clear them before writing config?", "Save config completely"}, Answering(lForm, "tsBtnWrite_Click"))
        Assert.StartsWith("RNUM>00000000", Frame("#FFRNUM"))
        Assert.Equal("Well 7", ReadBack().GetPageDT("Network_Info").Rows(0)("Device_Name"))
    End Sub

    <Fact>
    Public Sub NetworkCommand_CreatesTheDeviceAndSavesItsLines()
        OpenLan()
        ' The page rows are changed directly and written with WriteNetwork, so the command works
        ' from the module's settings, not from the form.
        With mConfig.GetPageDT("Network_Info").Rows(0)
            .Item("Access_Point_Name") = "internet"
            .Item("Remote_Host") = "server.example"
            .Item("Group_Name") = "demo"
        End With
        Assert.True(mConfig.UpdateRegData() AndAlso mConfig.DoRegProg("WriteNetwork", ""), mConfig.ErrMessage)
        mConfig.MainDisp.cbxCommand.SelectedIndex = 0
        Dim lFile As String = TempName(".txt")
        Assert.Equal({"Do you want to create device?", "Create device completely. Do you want to save it?", "Save file completely"}, Answering(mConfig.MainDisp, "btnStartCmd_Click", lFile))
        Assert.Contains(">> CREATE DEVICE COMPLETELY", File.ReadAllText(lFile))
        File.Delete(lFile)
    End Sub

    <Fact>
    Public Sub ReadLog_ShowsAndSavesEveryEntry()
        Dim lForm As MainForm = OpenLan().MainDisp
        Dim lFile As String = TempName(".txt")
        ' A saved config adds a third entry at least.
        Assert.StartsWith("SVCR>OK", Frame("#FFSVCR"))
        Assert.Equal({"Read logger state complete. Do you want to save it?", "Save file completely"}, Answering(lForm, "btnRdLog_Click", lFile))
        Dim lLines() As String = File.ReadAllText(lFile).Split({vbCr(0), vbLf(0)}, StringSplitOptions.RemoveEmptyEntries)
        ' Every entry that the module counts, not only the first two.
        Assert.Equal(Convert.ToInt32(Frame("#FFLGNM").Substring(5, 2), 16), lLines.Length)
        ' Each line's entry text starts at character 20, after the part before it that is not
        ' compared.
        Assert.Equal({"POWER ON", "RECORD START"}, lLines.Take(2).Select(Function(l) l.Substring(20)))
        File.Delete(lFile)
    End Sub

    <Fact>
    Public Sub ClearLog_EmptiesTheModuleLog()
        Dim lForm As MainForm = OpenLan(2).MainDisp
        lForm.txtLogger.Text = "old"
        Assert.Equal({"Do you want to clear all logger state?", "Clear all logger state successful"}, Answering(lForm, "btnClrLog_Click"))
        Assert.StartsWith("LGNM>00000000", Frame("#FFLGNM"))
        ' Clearing the log in the module also empties the text shown on the form.
        Assert.Equal("", lForm.txtLogger.Text)
    End Sub

    <Fact>
    Public Sub ClearRecords_EmptiesTheModuleRecords()
        Dim lForm As MainForm = OpenLan(2).MainDisp
        Assert.Equal({"Do you want to clear all records?", "Clear all records successful"}, Answering(lForm, "btnClrRec_Click"))
        Assert.StartsWith("RNUM>00000000", Frame("#FFRNUM"))
        Assert.Equal("0", lForm.txtNumRec.Text)
        ' Save File then finds no record and still lets the module record again (CREC01).
        Dim lSent As New SentFrames(mConfig.CurrentChannel)
        ' The channel is wrapped by SentFrames, so the frames sent during Save File can be
        ' compared in order with lSent.Frames.
        mConfig.CurrentChannel = lSent.GetTransparentProxy
        Assert.Equal({"Record data is empty"}, Answering(lForm, "btnSvCsv_Click"))
        ' Recording is stopped (CREC00) before the count is read and started again (CREC01) even
        ' though no record was found.
        Assert.Equal({"#FFCREC00", "#FFRNUM", "#FFCREC01"}, lSent.Frames)
    End Sub

    <Fact>
    Public Sub ModemSignal_ShowsSignalAndNetworkThenTurnsTheModemOff()
        Dim lForm As MainForm = OpenLan().MainDisp
        Assert.Equal({"Read modem completely"}, Answering(lForm, "btnRdSignal_Click"))
        Assert.Equal("21.00", lForm.txtSignal.Text)
        Assert.Equal("HOME NETWORK", lForm.txtRegist.Text)
        ' Once reading the signal is done, the module turns its modem off, so a later network
        ' query gets ERROR.
        Assert.StartsWith("CREG>ERROR", Frame("#FFCREG"))
    End Sub

    <Fact>
    Public Sub About_ShowsTheModel()
        Assert.Equal({"About CL29"}, Answering(NewFile().MainDisp, "mnAbout_Click"))
    End Sub

    ' Help opens "<program folder>\CL29\Help\CL29 Utility.pdf"; Process.Start of it may fail here.
    <Fact>
    Public Sub Help_FileLiesWhereTheMenuOpensIt()
        Answering(NewFile().MainDisp, "mnHelp_Click")
        ' The file is read from the path the menu opens. Its start must be "%PDF", the header
        ' every PDF file begins with.
        Assert.StartsWith("%PDF", File.ReadAllText(MainForm.GetAppPath() & "\CL29\Help\CL29 Utility.pdf"))
    End Sub

    <Fact>
    Public Sub RtcForm_WritesTheChosenTimeThenSyncs()
        Dim lForm As RTCForm = OpenLan().RTCDisp
        lForm.Show()
        lForm.dtModule.Value = New Date(2021, 6, 7, 8, 9, 10)
        Assert.Equal({"Do you want to write module time?"}, Answering(lForm, "btnWrTime_Click"))
        ' Year, month and day are hex, as the next assertion formats Now: 2021 is 07E5, then 06
        ' and 07.
        Assert.StartsWith("RRTC>07E50607010809", Frame("#FFRRTC"))
        Assert.Equal({"Do you want to write module time?"}, Answering(lForm, "btnSync_Click"))
        ' Sync writes the computer's current time, so only today's date is checked, not the time.
        Assert.StartsWith("RRTC>" & Now.Year.ToString("X4") & Now.Month.ToString("X2") & Now.Day.ToString("X2"), Frame("#FFRRTC"))
    End Sub

    ' The explorer's Set default (or Load data from file) shows the new values in the open window;
    ' the Tool menu holds only the items that CL29 handles.
    <Fact>
    Public Sub SetDefault_ShowsTheDefaultsInTheOpenWindow()
        Dim lForm As MainForm = NewFile().MainDisp
        Dim lDefault As String = lForm.txtHostName.Text
        lForm.txtHostName.Text = "server.example"
        ' SetToDefaultConfig runs outside the form, yet the open form must show the default host
        ' name again.
        Assert.True(mConfig.SetToDefaultConfig(), mConfig.ErrMessage)
        Assert.Equal(lDefault, lForm.txtHostName.Text)
        ' The Tool menu holds these five items in this order and no others.
        Assert.Equal({"Remote", "Modem Advance", "Real time clock", "AI Compensate", "Upload"}, lForm.mnMainTool.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
    End Sub
End Class
