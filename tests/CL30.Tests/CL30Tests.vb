Imports System.IO
Imports System.Text
Imports GARVEFEN.CL30
Imports CL30Config = GARVEFEN.CL30.CL30
Imports MELVANEX
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The CL30 plug-in's jobs, as the explorer joins it: the module that the USB search finds (the
''' CL30 of devices.txt, served by the device stand-in), or a new CL30 file. Handlers are driven
''' through the steps they run between their questions; where a job only runs behind a dialog or
''' ends in a message box, the box is answered (Answering) so that the run never waits on it.
''' </summary>
Public Class CL30Tests

    Private Shared Function Find(Of T As Control)(xForm As Form, xName As String) As T
        Return CType(xForm.Controls.Find(xName, True)(0), T)
    End Function

    <Fact>
    Public Sub UsbModule_OpensTheCL30Window_AndReadShowsTheModule()
        Dim lConfig As CL30Config = OpenUsbModule()
        Try
            Dim lForm As MainForm = lConfig.MainDisp
            Assert.Same(lConfig, lForm.CL30)
            Assert.Equal("CL30 Utility", lForm.Text)
            Assert.Equal("100", lForm.txtAi3MaxScal.Text)
            ' The Calibrate tab stays out without its gate file; Network and Upload always.
            Assert.True(lForm.tabMain.TabPages.Contains(lForm.MonitorTab))
            Assert.False(lForm.tabMain.TabPages.Contains(lForm.CalibrateTab))
            Assert.False(lForm.tabMain.TabPages.Contains(lForm.NetworkTab))

            ' The module's third analog input is renamed and its second digital input enabled as a
            ' status input; Read (tsBtnRead_Click after its question) shows both.
            Dim lProtocol As New ZaldedorProtocol
            Assert.True(lConfig.CurrentChannel.SendMessage(lProtocol.EncodeWREG(255, 512 + 128, HwConfigBase.ConvByteToAscii(Encoding.ASCII.GetBytes("Press".PadRight(16, Chr(0)))))))
            Assert.True(lConfig.CurrentChannel.SendMessage(lProtocol.EncodeWREG(255, 448 + 29, "0101")))
            For Each lProg As String In {"ReadSystem", "ReadNetwork", "ReadDigital", "ReadAnalog", "ReadCalendar", "ReadCalibrate"}
                Assert.True(lConfig.DoRegProg(lProg, ""), lConfig.ErrMessage)
            Next
            lConfig.UpdateObjectData()
            Run(lForm, "RefreshAllBindingSource")
            Run(lForm, "GetFromNonBindingData")
            Assert.Equal("Press", lForm.txtAi3Name.Text)
            Assert.True(lForm.chkDi2.Checked)
            Assert.True(lForm.radDi2Status.Checked)
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub Write_SendsTheInputAndRecordSettings()
        Dim lConfig As CL30Config = OpenUsbModule()
        Try
            Dim lForm As MainForm = lConfig.MainDisp
            lForm.txtAi4Name.Text = "Level"
            lForm.chkAi4.Checked = False
            lForm.chkDi1.Checked = True
            lForm.radDi1Status.Checked = True
            lForm.RecordMode.SelectedIndex = 2
            lForm.cbxStartDelay.Text = "10 minute"
            lForm.cbxInterval.Text = "5 minute"
            lForm.cbxAverage.Text = "5"
            lForm.chkRecSun.Checked = False
            lForm.fullMode.SelectedIndex = 1

            ' tsBtnWrite_Click after its question: the objects, then the register programs.
            Run(lForm, "SetToNonBindingData")
            Assert.True(lConfig.UpdateRegData(), lConfig.ErrMessage)
            For Each lProg As String In {"WriteNetwork", "WriteDigital", "WriteAnalog", "WriteCalendar"}
                Assert.True(lConfig.DoRegProg(lProg, ""), lConfig.ErrMessage)
            Next

            Dim lAnalog4() As Byte = ReadRegisters(lConfig, 512 + 192, 64)
            Assert.Equal("Level", Encoding.ASCII.GetString(lAnalog4, 0, 5))
            Assert.Equal(0, lAnalog4(30))
            Assert.Equal(New Byte() {1, 1}, ReadRegisters(lConfig, 384 + 29, 2))
            ' The 16-byte record control: mode, days, count, spare, hours, delay, interval,
            ' average, roll-over and its pad byte.
            Dim lCtrl() As Byte = ReadRegisters(lConfig, 944, 16)
            Assert.Equal(2, lCtrl(0))
            Assert.Equal(&H7E, lCtrl(1))
            Assert.Equal(600, BitConverter.ToUInt16(lCtrl, 8))
            Assert.Equal(300, BitConverter.ToUInt16(lCtrl, 10))
            Assert.Equal(5, BitConverter.ToUInt16(lCtrl, 12))
            Assert.Equal(1, lCtrl(14))
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub ExportImport_RoundTripsTheSettingsOfNewFiles()
        Dim lGarveFen As bpGarveFen = StartGarveFen()
        Dim lForms As New List(Of MainForm)
        For i As Integer = 1 To 2
            Dim lConfig As CL30Config = lGarveFen.NewHwConfig("CL30-1.00.XX")
            Assert.NotNull(lConfig)
            lGarveFen.AddHwConfigToList(lConfig)
            lForms.Add(lConfig.MainDisp)
            lConfig.MainDisp.svRec.InitialDirectory = Path.GetTempPath()
            lConfig.MainDisp.opnRec.InitialDirectory = Path.GetTempPath()
        Next
        ' A file has no channel: no Monitor tab, no Read or Write.
        Assert.False(lForms(0).tabMain.TabPages.Contains(lForms(0).MonitorTab))
        Assert.False(lForms(0).tsBtnWrite.Enabled)

        Dim lFile As String = Path.Combine(Path.GetTempPath(), "cl30_" & Guid.NewGuid.ToString("N") & ".cfg")
        lForms(0).txtAi3Name.Text = "Flow"
        lForms(0).cbxStartDelay.Text = "20 minute"
        lForms(0).chkRecTue.Checked = False
        Assert.Equal({"Save As", "Export config file complete"}, Answering(Sub() Click(lForms(0), "tsBtnExport_Click"), lFile, "OK"))
        Assert.Equal(1088, New FileInfo(lFile).Length)

        ' The second file imports the first one's settings.
        Assert.Equal({"Open", "Import config file complete"}, Answering(Sub() Click(lForms(1), "tsBtnImport_Click"), lFile, "OK"))
        Assert.Equal("Flow", lForms(1).txtAi3Name.Text.TrimEnd(Chr(0)))
        Assert.Equal("20 minute", lForms(1).cbxStartDelay.Text)
        Assert.False(lForms(1).chkRecTue.Checked)

        ' A file cut short is refused, and the settings stay.
        File.WriteAllBytes(lFile, File.ReadAllBytes(lFile).Take(1024).ToArray())
        lForms(0).txtAi3Name.Text = "Level"
        Assert.Equal({"Open", "Error: Config file is shorter than expected"}, Answering(Sub() Click(lForms(0), "tsBtnImport_Click"), lFile, "OK"))
        Assert.Equal("Level", lForms(0).txtAi3Name.Text)
        File.Delete(lFile)
    End Sub

    <Fact>
    Public Sub MonitorRefresh_ShowsInputsRecordsAndRecordState()
        Dim lConfig As CL30Config = OpenUsbModule()
        Try
            Dim lForm As MainForm = lConfig.MainDisp
            Click(lForm, "btnRefresh_Click")
            ' The stand-in's inputs 1 and 3 are a quarter and three quarters of their 0-100 scale.
            Assert.Equal("25.00", lForm.txtAi1Value.Text)
            Assert.Equal("75.00", lForm.txtAi3Value.Text)
            Assert.Equal("98.500", lForm.txtBattVal.Text)
            Dim lCounts() As Byte = HwConfigBase.ConvValueAsciiToByte(Raw(lConfig, "#FFRNUM").Substring(5, 16), 8)
            Assert.Equal(BitConverter.ToUInt32(lCounts, 0).ToString, lForm.txtNumRec.Text)
            Assert.Equal("Enabled", lForm.txtRecState.Text)
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub MonitorRecords_SaveAsCsvAndWda_ThenClear()
        Dim lConfig As CL30Config = OpenUsbModule()
        Try
            Dim lForm As MainForm = lConfig.MainDisp
            Dim lTotal As Integer = CInt(BitConverter.ToUInt32(HwConfigBase.ConvValueAsciiToByte(Raw(lConfig, "#FFRNUM").Substring(5, 16), 8), 0))
            If lTotal > 0 Then
                ' btnSvCsv_Click's two formats for every record held.
                Dim lCsv As String = Path.GetTempFileName() & ".csv"
                Dim lWda As String = Path.GetTempFileName() & ".wda"
                Dim lMsg As String = ""
                Assert.True(Run(lForm, "SaveFileCSV", lCsv, lMsg, lTotal), lMsg)
                Dim lLines() As String = File.ReadAllText(lCsv).Split({vbCr}, StringSplitOptions.RemoveEmptyEntries)
                Assert.Equal(lTotal, lLines.Count(Function(l) l Like "##/##/####,##:##:##,*"))
                ' With both digital inputs as statuses (on and off in every record), every record's status byte is 1.
                lForm.chkDi1.Checked = True : lForm.radDi1Status.Checked = True
                lForm.chkDi2.Checked = True : lForm.radDi2Status.Checked = True
                Assert.True(Run(lForm, "SaveFileWDA", lWda, lMsg, lTotal), lMsg)
                Dim lBytes() As Byte = File.ReadAllBytes(lWda)
                Assert.Equal("WISCO", Encoding.ASCII.GetString(lBytes, 0, 5))
                Assert.Equal(New Byte() {&HAA, &H55}, lBytes.Skip(lBytes.Length - 2).ToArray())
                Assert.Equal(Enumerable.Repeat(CByte(1), lTotal), Enumerable.Range(0, lTotal).Select(Function(k) lBytes(lBytes.Length - 7 - 17 * k)))
                File.Delete(lCsv)
                File.Delete(lWda)
            End If
            Assert.Equal({"Do you want to clear all records?", "Clear all records successful"}, Answering(Sub() Click(lForm, "btnClrRec_Click"), "Yes", "OK"))
            Assert.Equal("0", lForm.txtNumRec.Text)
            Assert.StartsWith("RNUM>00000000", Raw(lConfig, "#FFRNUM"))
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub MonitorLogAndModem_ReadLogThenClear_ReadSignal()
        Dim lConfig As CL30Config = OpenUsbModule()
        Try
            Dim lForm As MainForm = lConfig.MainDisp
            Assert.StartsWith("SVCR>OK", Raw(lConfig, "#FFSVCR"))
            Assert.Equal({"Read logger state complete. Do you want to save it?"}, Answering(Sub() Click(lForm, "btnRdLog_Click"), "No"))
            Assert.Contains("CONFIG SAVED", lForm.txtLogger.Text)
            Assert.Equal({"Do you want to clear all logger state?", "Clear all logger state successful"}, Answering(Sub() Click(lForm, "btnClrLog_Click"), "Yes", "OK"))
            Assert.Equal("", lForm.txtLogger.Text)

            Assert.Equal({"Read modem completely"}, Answering(Sub() Click(lForm, "btnRdSignal_Click"), "OK"))
            Assert.Equal("21.00", lForm.txtSignal.Text)
            Assert.Equal("HOME NETWORK", lForm.txtRegist.Text)
            ' The module reports the modem as off again.
            Assert.Equal(0, ReadRegisters(lConfig, 1088, 1)(0))
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub RTCForm_ShowsTheModuleClock_AndSyncSetsIt()
        Dim lConfig As CL30Config = OpenUsbModule()
        Try
            Dim lRtc As Form = lConfig.RTCDisp
            Assert.StartsWith("WRTC>OK", Raw(lConfig, "#FFWRTC07EE01020503040500"))
            ' What showing the window runs: the module's clock is read and polled every second.
            Run(lRtc, "RTCForm_Load", Nothing, EventArgs.Empty)
            Dim lModule As DateTimePicker = Find(Of DateTimePicker)(lRtc, "dtModule")
            Assert.InRange(lModule.Value, New Date(2030, 1, 2, 3, 4, 5), New Date(2030, 1, 2, 3, 4, 9))
            Answering(Sub() Click(lRtc, "btnSync_Click"), "Yes")
            Run(lRtc, "Read_Time")
            Assert.InRange(lModule.Value, Now.AddSeconds(-5), Now.AddSeconds(5))
            Run(lRtc, "RTCForm_Close", Nothing, EventArgs.Empty)
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub AiCompensate_WritesTheCompensationOfAChannel()
        Dim lConfig As CL30Config = OpenUsbModule()
        Try
            Dim lComp As Form = lConfig.CompDisp
            Run(lComp, "CompensateForm_Load", Nothing, EventArgs.Empty)
            Find(Of NumericUpDown)(lComp, "numChCmp").Value = 2
            Find(Of TextBox)(lComp, "txtZeroCmp").Text = "0.25"
            Assert.Equal({"Do you want to compensate this channel?"}, Answering(Sub() Click(lComp, "brnWrCmp_Click"), "Yes"))
            ' The compensation lands in the module's analog block of channel 2.
            Assert.Equal(0.25F, BitConverter.ToSingle(ReadRegisters(lConfig, 512 + 64 + 56, 4), 0))
            Click(lComp, "btnReadAi_Click")
            Assert.Equal("50.00", Find(Of TextBox)(lComp, "txtAiValue").Text)
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub AboutAndHelp_AreShipped()
        Dim lGarveFen As bpGarveFen = StartGarveFen()
        Dim lConfig As CL30Config = lGarveFen.NewHwConfig("CL30-1.00.XX")
        lGarveFen.AddHwConfigToList(lConfig)
        Assert.Equal({"AboutForm"}, Answering(Sub() Click(lConfig.MainDisp, "mnAbout_Click")))
        ' mnHelp_Click opens <app folder>\CL30\Help\CL30 Utility.pdf.
        Assert.True(File.Exists(Path.Combine(MainForm.GetAppPath(), "CL30", "Help", "CL30 Utility.pdf")))
    End Sub

    ''' <summary>
    ''' The Calibrate tab's jobs, which the program only shows behind its gate file: access, a gain
    ''' range calibrated and read back, the pressure channel's voltage and calibration.
    ''' </summary>
    <Fact>
    Public Sub Calibrate_AccessRangesAndPressure()
        Dim lConfig As CL30Config = OpenUsbModule()
        Try
            Dim lForm As MainForm = lConfig.MainDisp
            Click(lForm, "btnAccess_Click")
            Assert.Equal("Release", lForm.btnAccess.Text)

            lForm.numChannel.Value = 2
            ' Without a gain nothing is calibrated.
            lForm.cbxGain.SelectedIndex = -1
            Assert.Equal({"Please select gain before value"}, Answering(Sub() Click(lForm, "btnCalZeSp_Click"), "OK"))
            lForm.cbxGain.SelectedIndex = 1
            Assert.Equal({"Write zero-span comepletely"}, Answering(Sub() Click(lForm, "btnCalZeSp_Click"), "OK"))
            Click(lForm, "btnRdAllCal_Click")
            ' The 0-500 mV range of channel 2 is calibrated from its counts 211 to 3775.
            Assert.Equal("211", lForm.txtZero500mV.Text)
            Assert.Equal(500.0 / (3775 - 211), CDbl(lForm.txtSpan500mV.Text), 4)

            lForm.numChannel.Value = 4
            Assert.True(lForm.grpCh3.Enabled)
            Click(lForm, "btnRdMinVolt_Click")
            Assert.Equal(0.007, CDbl(lForm.txtMinVolt.Text), 4)
            Assert.Equal({"Write zero-span comepletely"}, Answering(Sub() Click(lForm, "btnCalPresur_Click"), "OK"))
            Click(lForm, "btnRdAllCal_Click")
            Assert.Equal(0.007, CDbl(lForm.txtZeroPresur.Text), 4)
            Click(lForm, "btnAccess_Click")
            Assert.Equal("Access", lForm.btnAccess.Text)
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    ' A second record window that starts before the first ends is moved to its end, and the Record
    ' tab, which holds the pickers, is shown.
    <Fact>
    Public Sub RecordWindows_ThatOverlapAreRejectedOnTheRecordTab()
        Dim lConfig As CL30Config = StartGarveFen().NewHwConfig("CL30-1.00.XX")
        lConfig.GarveFen.AddHwConfigToList(lConfig)
        Dim lForm As MainForm = lConfig.MainDisp
        lForm.RecordMode.SelectedIndex = 0
        lForm.numTotalRec.Value = 2
        lForm.tmRecStart1.Value = Date.Today.AddHours(8)
        lForm.tmRecStop1.Value = Date.Today.AddHours(10)
        lForm.tmRecStart2.Value = Date.Today.AddHours(9)
        Assert.False(Run(lForm, "chkRecordInterval"))
        Assert.Same(lForm.RecordTab, lForm.tabMain.SelectedTab)
        Assert.Equal(10, lForm.tmRecStart2.Value.Hour)
    End Sub

    ' The explorer's Set default (or Load data from file) shows the new values in the open window.
    <Fact>
    Public Sub SetDefault_ShowsTheDefaultsInTheOpenWindow()
        Dim lConfig As CL30Config = StartGarveFen().NewHwConfig("CL30-1.00.XX")
        lConfig.GarveFen.AddHwConfigToList(lConfig)
        Dim lForm As MainForm = lConfig.MainDisp
        Dim lDefault As String = lForm.txtAi1Name.Text
        lForm.txtAi1Name.Text = "Flow"
        Assert.True(lConfig.SetToDefaultConfig(), lConfig.ErrMessage)
        Assert.Equal(lDefault, lForm.txtAi1Name.Text)
    End Sub
End Class
