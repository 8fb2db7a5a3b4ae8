Imports System.IO
Imports System.Text
Imports GARVEFEN.ML2000
Imports ML2000Config = GARVEFEN.ML2000.ML2000
Imports MELVANEX
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The ML2000 plug-in's jobs, as the explorer joins it: the module that the USB search finds (the
''' ML2000 of devices.txt, served by the device stand-in), or a new ML2000 file. Handlers are driven
''' through the steps they run between their questions; where a job only runs behind a dialog or
''' ends in a message box, the box is answered (Answering) so that the run never waits on it.
''' </summary>
Public Class ML2000Tests

    <Fact>
    Public Sub UsbModule_OpensTheML2000Window_AndReadShowsTheModule()
        ' Opens the module found over USB and adds its config to the list, which creates its
        ' windows. The channel is disconnected in Finally whatever the test's result.
        Dim lConfig As ML2000Config = OpenUsbModule()
        Try
            Dim lForm As MainForm = lConfig.MainDisp
            ' The main window keeps the very config that made it, as CLxx.
            Assert.Same(lConfig, lForm.CLxx)
            Assert.Equal("ML2000", lForm.Text)
            Assert.Equal("1.00.00", lForm.txtVersion.Text)
            Assert.Equal("Current Range 4-20 mA", lForm.cbxAiType1.Text)
            Assert.Equal("100", lForm.txtAi1MaxScal.Text)
            ' The Calibrate tab stays out without its gate file; Network and Upload always.
            Assert.True(lForm.tabMain.TabPages.Contains(lForm.MonitorTab))
            Assert.False(lForm.tabMain.TabPages.Contains(lForm.CalibrateTab))
            Assert.False(lForm.tabMain.TabPages.Contains(lForm.NetworkTab))

            ' The module's first analog input is renamed and its first digital input enabled as a
            ' status input; Read (tsBtnRead_Click after its question) shows both.
            Dim lProtocol As New ZaldedorProtocol
            ' A WREG to station 255 at register 512: "Tank" padded with NULs to 16 bytes, then
            ' sent as ASCII hex.
            Assert.True(lConfig.CurrentChannel.SendMessage(lProtocol.EncodeWREG(255, 512, HwConfigBase.ConvByteToAscii(Encoding.ASCII.GetBytes("Tank".PadRight(16, Chr(0)))))))
            ' Digital input blocks sit 64 registers apart from 384, so 384 + 29 is offset 29 of
            ' input 1. The Write test reads the same offset at 448 for input 2.
            Assert.True(lConfig.CurrentChannel.SendMessage(lProtocol.EncodeWREG(255, 384 + 29, "0101")))
            ' Read's register programs run directly, without its confirmation box. Each must
            ' succeed, or the config's error message is shown.
            For Each lProg As String In {"ReadSystem", "ReadNetwork", "ReadDigital", "ReadAnalog", "ReadCalendar", "ReadCalibrate"}
                Assert.True(lConfig.DoRegProg(lProg, ""), lConfig.ErrMessage)
            Next
            ' Register data becomes object data first. Then the bound controls and the unbound
            ' controls are filled from those objects.
            lConfig.UpdateObjectData()
            Run(lForm, "RefreshAllBindingSource")
            Run(lForm, "GetFromNonBindingData")
            Assert.Equal("Tank", lForm.txtAi1Name.Text)
            Assert.True(lForm.chkDi1.Checked)
            Assert.True(lForm.radDi1Status.Checked)
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub Write_SendsTheInputAndRecordSettings()
        Dim lConfig As ML2000Config = OpenUsbModule()
        Try
            Dim lForm As MainForm = lConfig.MainDisp
            lForm.txtAi2Name.Text = "Flow"
            lForm.cbxAiType2.Text = "Voltage Range 0-10 V"
            lForm.chkDi2.Checked = True
            lForm.radDi2Status.Checked = True
            lForm.chkRecSun.Checked = False
            lForm.chkRec07.Checked = True
            lForm.numTotalRec.Value = 2
            lForm.tmRecStart1.Value = New Date(2024, 1, 1, 6, 0, 0)
            lForm.tmRecStop1.Value = New Date(2024, 1, 1, 12, 0, 0)
            lForm.tmRecStart2.Value = New Date(2024, 1, 1, 12, 30, 0)
            lForm.tmRecStop2.Value = New Date(2024, 1, 1, 18, 0, 0)
            lForm.cmbRecItv2.Text = "5 minute"
            lForm.cmbRecAvg2.Text = "5"
            lForm.cbxStartDelay.Text = "10 minute"
            lForm.fullMode.SelectedIndex = 1

            ' tsBtnWrite_Click after its questions: the checks, the objects, the register programs.
            Assert.True(Run(lForm, "chkRecordInterval"))
            Assert.True(Run(lForm, "chkUploadInterval"))
            ' Controls without bindings are copied into the objects, then the objects into
            ' register data, before the Write programs send it.
            Run(lForm, "SetToNonBindingData")
            Assert.True(lConfig.UpdateRegData(), lConfig.ErrMessage)
            For Each lProg As String In {"WriteNetwork", "WriteDigital", "WriteAnalog", "WriteCalendar"}
                Assert.True(lConfig.DoRegProg(lProg, ""), lConfig.ErrMessage)
            Next

            ' Analog blocks are 64 registers long from 512, so channel 2 starts at 512 + 64. The
            ' name is in the block's first four bytes.
            Dim lAnalog2() As Byte = ReadRegisters(lConfig, 512 + 64, 64)
            Assert.Equal("Flow", Encoding.ASCII.GetString(lAnalog2, 0, 4))
            ' Offsets 29 and 40 are fixed expectations for the block after the type change. Offset
            ' 40 is read as a Single.
            Assert.Equal(46, lAnalog2(29))
            Assert.Equal(10.0F, BitConverter.ToSingle(lAnalog2, 40))
            Dim lDigital2() As Byte = ReadRegisters(lConfig, 448 + 29, 2)
            ' Both bytes are 1 after input 2 is enabled as a status input.
            Assert.Equal(New Byte() {1, 1}, lDigital2)
            ' Bytes 8 to 11 are window 2 as minute, hour, minute, hour. The start 12:30 gives 30,
            ' 12 and the stop 18:00 gives 0, 18.
            Dim lRecord() As Byte = ReadRegisters(lConfig, 896, 63)
            Assert.Equal(New Byte() {30, 12, 0, 18}, lRecord.Skip(8).Take(4).ToArray())
            ' Intervals are stored in seconds, so "5 minute" is 5 × 60 = 300. The average of 5 is
            ' stored as is, and the "10 minute" start delay likewise becomes 600.
            Assert.Equal(300, BitConverter.ToUInt16(lRecord, 12))
            Assert.Equal(5, BitConverter.ToUInt16(lRecord, 14))
            ' &H7E is binary 0111 1110: bit 0 is clear with chkRecSun off, and bits 1 to 6 are
            ' set.
            Assert.Equal(&H7E, lRecord(49))
            ' The window count from numTotalRec.
            Assert.Equal(2, lRecord(50))
            ' Bit 7 alone is set in this 32-bit mask after chkRec07 is checked.
            Assert.Equal(CUInt(1 << 7), BitConverter.ToUInt32(lRecord, 52))
            Assert.Equal(600, BitConverter.ToUInt16(lRecord, 56))
            ' The last byte follows fullMode's selected index of 1.
            Assert.Equal(1, lRecord(62))
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub RecordWindows_ThatOverlapAreRejected()
        Dim lConfig As ML2000Config = OpenUsbModule()
        Try
            Dim lForm As MainForm = lConfig.MainDisp
            lForm.RecordMode.SelectedIndex = 0
            lForm.numTotalRec.Value = 2
            lForm.tmRecStart1.Value = New Date(2024, 1, 1, 22, 0, 0)
            lForm.tmRecStop1.Value = New Date(2024, 1, 1, 2, 0, 0)
            lForm.tmRecStart2.Value = New Date(2024, 1, 1, 1, 0, 0)
            lForm.tmRecStop2.Value = New Date(2024, 1, 1, 4, 0, 0)
            ' Window 2 starts before window 1 (22:00 to 02:00 across midnight) ends; the check
            ' moves it to that end.
            Assert.False(Run(lForm, "chkRecordInterval"))
            ' Hour 2 is window 1's end. With window 2 now starting there the windows only touch,
            ' so the second run of the check returns True.
            Assert.Equal(2, lForm.tmRecStart2.Value.Hour)
            Assert.True(Run(lForm, "chkRecordInterval"))
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    ''' <summary>
    ''' The input type written for each RTD item of an ML2100, whose names share a prefix.
    ''' </summary>
    <Fact>
    Public Sub AiType_RtdItemsKeepTheirOwnCodes()
        ' A new ML2000 file with no channel. Adding it to the list creates MainDisp.
        Dim lConfig As ML2000Config = StartGarveFen().NewHwConfig("ML2000-1.00.XX")
        lConfig.GarveFen.AddHwConfigToList(lConfig)
        ' Both names start with "RTD Type PT 100", yet each must map to its own code, 21 and 22,
        ' so a match on the start of the text would give the wrong one.
        Assert.Equal(CUShort(21), Run(lConfig.MainDisp, "ComboboxToAiType", "RTD Type PT 100"))
        Assert.Equal(CUShort(22), Run(lConfig.MainDisp, "ComboboxToAiType", "RTD Type PT 1000"))
    End Sub

    ''' <summary>
    ''' A WDA record of a status input: its status byte follows the time, also when the second
    ''' input counts.
    ''' </summary>
    <Fact>
    Public Sub WdaRecord_KeepsTheStatusByteOfTheFirstInput()
        Dim lConfig As ML2000Config = StartGarveFen().NewHwConfig("ML2000-1.00.XX")
        lConfig.GarveFen.AddHwConfigToList(lConfig)
        Dim lForm As MainForm = lConfig.MainDisp
        lForm.chkAi1.Checked = False
        lForm.chkAi2.Checked = False
        lForm.chkDi1.Checked = True
        lForm.radDi1Status.Checked = True
        lForm.chkDi2.Checked = False
        ' The record is 7 bytes, then a 4-byte Single and a 4-byte UInt32 holding 7: 15 bytes in
        ' all.
        Dim lRecord() As Byte = New Byte() {&HE8, 7, 1, 2, 3, 4, 5}.Concat(BitConverter.GetBytes(1.0F)).Concat(BitConverter.GetBytes(7UI)).ToArray()
        Dim lFile(511) As Byte
        ' The result is the count of bytes written into lFile, which the method fills in place.
        ' With only a status input, that count is 7.
        Assert.Equal(7, Run(lForm, "RecordToFile", lRecord, lFile))
        Assert.Equal(1, lFile(6))
        lForm.chkDi2.Checked = True
        lForm.radDi2Counter.Checked = True
        ' The buffer is cleared so a byte left from the first run cannot pass the second check.
        Array.Clear(lFile, 0, lFile.Length)
        ' With input 2 counting, 4 more bytes follow, so 7 + 4 = 11. The counter value 7 sits at
        ' offset 7, after the unchanged status byte at 6.
        Assert.Equal(11, Run(lForm, "RecordToFile", lRecord, lFile))
        Assert.Equal(1, lFile(6))
        Assert.Equal(7UI, BitConverter.ToUInt32(lFile, 7))
    End Sub

    <Fact>
    Public Sub ExportImport_RoundTripsTheSettingsOfNewFiles()
        Dim lGarveFen As bpGarveFen = StartGarveFen()
        Dim lForms As New List(Of MainForm)
        ' Two new files, each with its own window. Their save and open dialogs start in the temp
        ' folder.
        For i As Integer = 1 To 2
            Dim lConfig As ML2000Config = lGarveFen.NewHwConfig("ML2000-1.00.XX")
            Assert.NotNull(lConfig)
            lGarveFen.AddHwConfigToList(lConfig)
            lForms.Add(lConfig.MainDisp)
            lConfig.MainDisp.svRec.InitialDirectory = Path.GetTempPath()
            lConfig.MainDisp.opnRec.InitialDirectory = Path.GetTempPath()
        Next
        ' A file has no channel: no Monitor tab, no Read or Write.
        Assert.False(lForms(0).tabMain.TabPages.Contains(lForms(0).MonitorTab))
        Assert.False(lForms(0).tsBtnRead.Enabled)

        Dim lFile As String = Path.Combine(Path.GetTempPath(), "ml_" & Guid.NewGuid.ToString("N") & ".cfg")
        lForms(0).txtAi1Name.Text = "Level"
        lForms(0).cmbRecItv1.Text = "30 second"
        lForms(0).chkRecMon.Checked = False
        lForms(0).txtDi1Multiply.Text = "2.5"
        ' The timer answers the Save As dialog with lFile and the completion box with OK. The list
        ' holds the dialog's title and then the box's text.
        Assert.Equal({"Save As", "Export config file complete"}, Answering(Sub() Click(lForms(0), "tsBtnExport_Click"), lFile, "OK"))
        ' The export is checked by its fixed length of 1088 bytes.
        Assert.Equal(1088, New FileInfo(lFile).Length)

        ' The second file, which has exported nothing, imports the first one's settings.
        Assert.Equal({"Open", "Import config file complete"}, Answering(Sub() Click(lForms(1), "tsBtnImport_Click"), lFile, "OK"))
        ' Trailing NULs are trimmed, since the name comes back with its fixed-length padding.
        Assert.Equal("Level", lForms(1).txtAi1Name.Text.TrimEnd(Chr(0)))
        Assert.Equal("30 second", lForms(1).cmbRecItv1.Text)
        Assert.False(lForms(1).chkRecMon.Checked)
        ' Compared as a number, so the text's formatting after import does not matter.
        Assert.Equal(2.5F, CSng(lForms(1).txtDi1Multiply.Text))
        File.Delete(lFile)
    End Sub

    <Fact>
    Public Sub MonitorRefresh_ShowsInputsRecordsAndRecordState()
        Dim lConfig As ML2000Config = OpenUsbModule()
        Try
            Dim lForm As MainForm = lConfig.MainDisp
            ' One Refresh click fills the input values, ambient value, record count and record
            ' state.
            Click(lForm, "btnRefresh_Click")
            ' The stand-in's first input is a quarter of its 0-100 scale.
            Assert.Equal("25.00", lForm.txtAi1Value.Text)
            Assert.Equal("27.50", lForm.txtAmbtVal.Text)
            ' The RNUM reply begins with "RNUM>", so 16 hex digits from index 5 give 8 bytes. The
            ' first four, read as a UInt32, are the record count the form should show.
            Dim lCounts() As Byte = HwConfigBase.ConvValueAsciiToByte(Raw(lConfig, "#FFRNUM").Substring(5, 16), 8)
            Assert.Equal(BitConverter.ToUInt32(lCounts, 0).ToString, lForm.txtNumRec.Text)
            Assert.Equal("Enabled", lForm.txtRecState.Text)
            Assert.Equal("Monitor data completely", lForm.tlsLabel.Text)
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub MonitorRecords_SaveAsCsvAndWda_ThenClear()
        Dim lConfig As ML2000Config = OpenUsbModule()
        Try
            Dim lForm As MainForm = lConfig.MainDisp
            ' The record count is read the same way. With no records held, saving is skipped, but
            ' the clear is still checked.
            Dim lTotal As Integer = CInt(BitConverter.ToUInt32(HwConfigBase.ConvValueAsciiToByte(Raw(lConfig, "#FFRNUM").Substring(5, 16), 8), 0))
            If lTotal > 0 Then
                ' Save_File's two formats, as btnSvCsv_Click runs them for every record held.
                Dim lCsv As String = Path.GetTempFileName() & ".csv"
                Dim lWda As String = Path.GetTempFileName() & ".wda"
                Dim lMsg As String = ""
                Assert.True(Run(lForm, "SaveFileCSV", lCsv, lMsg, lTotal), lMsg)
                ' The CSV's first line is the count header, and each record line starts with a
                ' date and a time.
                Dim lLines() As String = File.ReadAllText(lCsv).Split({vbCr}, StringSplitOptions.RemoveEmptyEntries)
                Assert.Equal("Number of Record:," & lTotal, lLines(0))
                Assert.Equal(lTotal, lLines.Count(Function(l) l Like "##/##/####,##:##:##,*"))
                Assert.True(Run(lForm, "SaveFileWDA", lWda, lMsg, lTotal), lMsg)
                Dim lBytes() As Byte = File.ReadAllBytes(lWda)
                Assert.Equal("WISCO", Encoding.ASCII.GetString(lBytes, 0, 5))
                ' The WDA file starts with "WISCO" and holds the record count as an Int32 six
                ' bytes before its end.
                Assert.Equal(lTotal, BitConverter.ToInt32(lBytes, lBytes.Length - 6))
                File.Delete(lCsv)
                File.Delete(lWda)
            End If
            ' Clearing must succeed and leave the module's record count at zero.
            Assert.True(Run(lForm, "Clear_Record"))
            Assert.StartsWith("RNUM>00000000", Raw(lConfig, "#FFRNUM"))
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub MonitorLog_ReadThenClear()
        Dim lConfig As ML2000Config = OpenUsbModule()
        Try
            Dim lForm As MainForm = lConfig.MainDisp
            ' A raw WCNT frame is written first. The log read below is expected to contain a
            ' COUNTER 1 PRESET entry.
            Assert.StartsWith("WCNT>OK", Raw(lConfig, "#FFWCNT0007000000"))
            ' Answering No declines saving the log, and the box's text is the only one seen.
            Assert.Equal({"Read logger state complete. Do you want to save it?"}, Answering(Sub() Click(lForm, "btnRdLog_Click"), "No"))
            Assert.Contains("COUNTER 1 PRESET", lForm.txtLogger.Text)
            ' Yes confirms the clear and OK closes the result box. Afterwards the text box and the
            ' module's log count are both empty.
            Assert.Equal({"Do you want to clear all logger state?", "Clear all logger state successful"}, Answering(Sub() Click(lForm, "btnClrLog_Click"), "Yes", "OK"))
            Assert.Equal("", lForm.txtLogger.Text)
            Assert.StartsWith("LGNM>00000000", Raw(lConfig, "#FFLGNM"))
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub MonitorModem_ReadsTheSignal()
        Dim lConfig As ML2000Config = OpenUsbModule()
        Try
            Dim lForm As MainForm = lConfig.MainDisp
            ' The home network needs an access point in the module.
            Dim lProtocol As New ZaldedorProtocol
            Assert.True(lConfig.CurrentChannel.SendMessage(lProtocol.EncodeWREG(255, 64, HwConfigBase.ConvByteToAscii(Encoding.ASCII.GetBytes("internet".PadRight(32, Chr(0)))))))
            ' The single completion box is answered OK. The signal and registration then show in
            ' the form, and the button is enabled again.
            Assert.Equal({"Read modem completely"}, Answering(Sub() Click(lForm, "btnRdSignal_Click"), "OK"))
            Assert.Equal("21.00", lForm.txtSignal.Text)
            Assert.Equal("HOME NETWORK", lForm.txtRegist.Text)
            Assert.True(lForm.btnRdSignal.Enabled)
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub PresetCounter_ReadsAndWritesTheCounterOfAChannel()
        Dim lConfig As ML2000Config = OpenUsbModule()
        Try
            ' The preset window also holds the config as CLxx.
            Dim lPreset As PresetForm = lConfig.PresetDisp
            Assert.Same(lConfig, lPreset.CLxx)
            lPreset.numCh.Value = 2
            ' 4000000000 is past Int32's range but within UInt32's 4294967295, and reading channel
            ' 2 back shows it unchanged.
            lPreset.txtCounter.Text = "4000000000"
            Assert.Equal({"Preset counter successfully"}, Answering(Sub() Click(lPreset, "btnWrite_Click"), "OK"))
            lPreset.txtCounter.Text = ""
            Click(lPreset, "btnRead_Click")
            Assert.Equal("4000000000", lPreset.txtCounter.Text)
            ' A value past the counter's range is refused before anything is sent.
            lPreset.txtCounter.Text = "4294967296"
            ' 4294967296 is 2^32, one past UInt32's maximum.
            Assert.Equal({"This value is more than 4294967295, please make sure that the value is in range."}, Answering(Sub() Click(lPreset, "btnWrite_Click"), "OK"))
            ' So is text that is no number.
            lPreset.txtCounter.Text = "abc"
            Assert.Equal({"This value is not a number, please make sure that the value is a number."}, Answering(Sub() Click(lPreset, "btnWrite_Click"), "OK"))
            ' Trim drops the reply's trailing line end before the exact comparison.
            Assert.Equal("RCNT>00286BEE", Raw(lConfig, "#FFRCNT01").Trim())
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub RTCForm_ShowsTheModuleClock_AndSyncSetsIt()
        Dim lConfig As ML2000Config = OpenUsbModule()
        Try
            Dim lRtc As Form = lConfig.RTCDisp
            ' The clock is set with a raw frame first, so the window has a known time to show.
            Assert.StartsWith("WRTC>OK", Raw(lConfig, "#FFWRTC07EE01020503040500"))
            ' What showing the window runs: the module's clock is read and polled every second.
            Run(lRtc, "RTCForm_Load", Nothing, EventArgs.Empty)
            Dim lModule As DateTimePicker = CType(lRtc.Controls.Find("dtModule", True)(0), DateTimePicker)
            ' A four-second span allows for the time that passes between the set and the read.
            Assert.InRange(lModule.Value, New Date(2030, 1, 2, 3, 4, 5), New Date(2030, 1, 2, 3, 4, 9))
            ' Yes confirms the sync. Read_Time then reads the module at once instead of waiting
            ' for the poll, and the clock should match the PC's Now.
            Answering(Sub() Click(lRtc, "btnSync_Click"), "Yes")
            Run(lRtc, "Read_Time")
            Assert.InRange(lModule.Value, Now.AddSeconds(-5), Now.AddSeconds(5))
            ' The close handler is run so the polling the load started stops.
            Run(lRtc, "RTCForm_Close", Nothing, EventArgs.Empty)
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub AiCompensate_ReadsAndWritesTheCompensationOfAChannel()
        Dim lConfig As ML2000Config = OpenUsbModule()
        Try
            Dim lComp As CompensateForm = lConfig.CompDisp
            ' Run directly, as the window is not shown. Once channel 3 is selected, its span shows
            ' 1.0000000.
            Run(lComp, "CompensateForm_Load", Nothing, EventArgs.Empty)
            lComp.numChCmp.Value = 3
            Assert.Equal("1.0000000", lComp.txtSpanCmp.Text)
            lComp.txtSpanCmp.Text = "1.25"
            lComp.txtBiasCmp.Text = "-0.5"
            Assert.Equal({"Do you want to compensate this channel?"}, Answering(Sub() Click(lComp, "brnWrCmp_Click"), "Yes"))
            Assert.Equal("Write compensate value completely", lComp.tlsLabel.Text)
            ' The compensation lands in the module's analog block of channel 3.
            Dim lAnalog3() As Byte = ReadRegisters(lConfig, 512 + 128, 64)
            ' Channel 3's block starts at 512 + 128, at 64 registers per channel. The span is the
            ' Single at offset 52 and the bias the Single at 60.
            Assert.Equal(1.25F, BitConverter.ToSingle(lAnalog3, 52))
            Assert.Equal(-0.5F, BitConverter.ToSingle(lAnalog3, 60))
            ' After the write, the bias text is shown with seven decimals.
            Assert.Equal("-0.5000000", lComp.txtBiasCmp.Text)
            Click(lComp, "btnReadAi_Click")
            Assert.Equal("Read AI value completely", lComp.tlsLabel.Text)
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    <Fact>
    Public Sub AboutAndHelp_AreShipped()
        Dim lGarveFen As bpGarveFen = StartGarveFen()
        Dim lConfig As ML2000Config = lGarveFen.NewHwConfig("ML2000-1.00.XX")
        lGarveFen.AddHwConfigToList(lConfig)
        ' About opens a window that is neither a message box nor a file dialog, so the timer
        ' closes it and records its type name.
        Assert.Equal({"AboutForm"}, Answering(Sub() Click(lConfig.MainDisp, "mnAbout_Click")))
        ' mnHelp_Click opens <app folder>\<Model_Name>\Help\<Model_Name> Utility.pdf.
        Assert.True(File.Exists(Path.Combine(MainForm.GetAppPath(), "ML2000", "Help", "ML2000 Utility.pdf")))
    End Sub

    ''' <summary>
    ''' The Calibrate tab's jobs, which the program only shows behind its gate file: access, all
    ''' calibration read, a gain range calibrated, the excitation current measured, raw counts, and
    ''' the clock's frequency calibration.
    ''' </summary>
    <Fact>
    Public Sub Calibrate_AccessRangesExcitationAndClock()
        Dim lConfig As ML2000Config = OpenUsbModule()
        Try
            Dim lForm As MainForm = lConfig.MainDisp
            ' Access switches the button to Release and enables the calibration group. A second
            ' click at the end switches it back.
            Click(lForm, "btnAccess_Click")
            Assert.Equal("Release", lForm.btnAccess.Text)
            Assert.True(lForm.grpCal.Enabled)

            lForm.numChannel.Value = 2
            lForm.cbxGain.SelectedIndex = 4
            Assert.Equal({"Write zero-span completely"}, Answering(Sub() Click(lForm, "btnCalZeSp_Click"), "OK"))
            ' The 0-5 V range of channel 2 (gain 4) is calibrated from its counts 194 to 3852.
            Assert.Equal("194", lForm.txtZero5V.Text)
            ' 5 V over 3852 - 194 = 3658 counts gives 5000 / 3658, about 1.3669 per count,
            ' compared to four decimals.
            Assert.Equal(5000.0 / (3852 - 194), CDbl(lForm.txtSpan5V.Text), 4)
            Click(lForm, "btnRdMaxRaw_Click")
            ' The max raw count equals the span end, 3852.
            Assert.Equal("3852", lForm.txtMaxRaw.Text)

            Assert.Equal({"Write Iexe-Roff completely"}, Answering(Sub() Click(lForm, "btnCalCurrRes_Click"), "OK"))
            ' The excitation current written is read back as 0.998, compared to four decimals.
            Assert.Equal(0.998, CDbl(lForm.txtCurrExe.Text), 4)

            ' The button's text is set to Run, so the click starts the clock output and turns the
            ' text to Stop.
            lForm.btnGenClk.Text = "Run"
            Click(lForm, "btnGenClk_Click")
            Assert.Equal("Stop", lForm.btnGenClk.Text)
            ' A measured frequency of 511.9 is calibrated, and the stored value is then read back
            ' as 48.
            lForm.txtFreq.Text = "511.9"
            Click(lForm, "btnCalRtc_Click")
            Click(lForm, "btnRdCalRtc_Click")
            Assert.Equal("48", lForm.txtCalRtc.Text)
            ' The clock output is stopped and access released, leaving the module as it was.
            Click(lForm, "btnGenClk_Click")
            Click(lForm, "btnAccess_Click")
            Assert.Equal("Access", lForm.btnAccess.Text)
        Finally
            lConfig.CurrentChannel.Disconnect()
        End Try
    End Sub

    ' The explorer's Set default (or Load data from file) shows the new values in the open window.
    <Fact>
    Public Sub SetDefault_ShowsTheDefaultsInTheOpenWindow()
        Dim lConfig As ML2000Config = StartGarveFen().NewHwConfig("ML2000-1.00.XX")
        lConfig.GarveFen.AddHwConfigToList(lConfig)
        Dim lForm As MainForm = lConfig.MainDisp
        ' The default name of a new file is kept to compare after the reset.
        Dim lDefault As String = lForm.txtAi1Name.Text
        lForm.txtAi1Name.Text = "Flow"
        ' SetToDefaultConfig alone, with no handler run, brings the edited name back in the open
        ' window.
        Assert.True(lConfig.SetToDefaultConfig(), lConfig.ErrMessage)
        Assert.Equal(lDefault, lForm.txtAi1Name.Text)
    End Sub
End Class
