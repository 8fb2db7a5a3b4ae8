' Handles part of the main form's work with a device reached through mHwConfig and its
' CurrentChannel: ordering checks for the multi-interval upload windows, menu and toolbar actions,
' digital-input field toggles, and clock calibration. Reading calls DoRegProg for six register
' groups in a fixed order, then UpdateObjectData, the binding refresh and GetFromNonBindingData,
' and finally redraws the record chart. Writing runs the reverse path: SetToNonBindingData and
' UpdateRegData must fill the registers before four write groups are sent, followed by a save
' command. Every device exchange sends an ASCII command ending in a carriage return, sets a
' receive timeout of 1000, reads the reply with GetByteData, and looks for a fixed "...>OK" text.
Imports System
Imports System.IO
Imports System.Diagnostics
Imports System.Reflection.Assembly
Imports Microsoft
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports MELVANEX
Imports System.Text

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region " MultiInterval "

    ''' <summary>
    ''' Checks that the start of window 4 is not earlier than the stop of window 3. Both times are
    ''' measured forward from tmUplStart1 and wrap past midnight, so the windows form one 24-hour
    ''' cycle. Example: start1 22:00 (79200 s) and stop3 23:30 give boundOffset 5400. A start4 of
    ''' 01:00 gives 86400-79200+3600 = 10800, which passes. A start4 of 23:00 gives 3600, which is
    ''' below 5400, so it is rejected.
    ''' </summary>
    Private Sub tmUplStart4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmUplStart4.Validated
        If UploadMode.Text = "Multi-Interval" Then
            ' The check runs only when window 4 is actually in use, that is, when numTotalUpl is 4
            ' or more.
            If numTotalUpl.Value >= 4 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0
                ' Only hours and minutes count, so two times in the same minute compare as equal
                ' whatever their seconds.
                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStop3.Value.Hour * 3600 + tmUplStop3.Value.Minute * 60
                ' A time equal to the base fails the strict test and takes the wrap branch, so it
                ' counts as 86400 (the end of the cycle) rather than 0. If tmUplStop3 equals
                ' tmUplStart1, every start4 other than that same time is rejected.
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStart4.Value.Hour * 3600 + tmUplStart4.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If
                ' An equal offset is allowed, so a window may start in the same minute that the
                ' previous one stops.
                If timeOffset < boundOffset Then
                    MsgBox("Please arrange time respectively on one day")
                    ' The reset copies the previous stop's hour and minute, with seconds 0, onto
                    ' today's date. Assigning Value raises this handler again, but the new value
                    ' equals boundOffset, so the check passes and does not loop.
                    tmUplStart4.Value = New System.DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop3.Value.Hour, tmUplStop3.Value.Minute, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same check as tmUplStart4_Validated, for the start of window 5 against tmUplStop4.
    ''' </summary>
    Private Sub tmUplStart5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmUplStart5.Validated
        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 5 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0
                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStop4.Value.Hour * 3600 + tmUplStop4.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStart5.Value.Hour * 3600 + tmUplStart5.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If
                If timeOffset < boundOffset Then
                    MsgBox("Please arrange time respectively on one day")
                    tmUplStart5.Value = New System.DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop4.Value.Hour, tmUplStop4.Value.Minute, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks the start of window 6 against the stop of window 5, using the offset-from-start1
    ''' arithmetic described for window 4; it is active only when numTotalUpl is 6 or more.
    ''' </summary>
    Private Sub tmUplStart6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmUplStart6.Validated
        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 6 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0
                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStop5.Value.Hour * 3600 + tmUplStop5.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStart6.Value.Hour * 3600 + tmUplStart6.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If
                If timeOffset < boundOffset Then
                    MsgBox("Please arrange time respectively on one day")
                    tmUplStart6.Value = New System.DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStop5.Value.Hour, tmUplStop5.Value.Minute, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks that window 2's stop does not come before window 2's own start; both are measured as
    ''' forward offsets from tmUplStart1. Example: start1 08:00 and start2 12:00 give bound 14400. A
    ''' stop2 of 11:00 gives 10800, so it is reset to 12:00.
    ''' </summary>
    Private Sub tmUplStop2_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmUplStop2.Validated
        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 2 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0
                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStart2.Value.Hour * 3600 + tmUplStart2.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStop2.Value.Hour * 3600 + tmUplStop2.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If
                If timeOffset < boundOffset Then
                    MsgBox("Please arrange time respectively on one day")
                    ' The stop is pulled back to its own start with seconds at 0, which leaves a
                    ' zero-length window that still passes this check.
                    tmUplStop2.Value = New System.DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart2.Value.Hour, tmUplStart2.Value.Minute, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same stop-after-start check for window 3 (tmUplStop3 against tmUplStart3), only
    ''' when numTotalUpl is at least 3.
    ''' </summary>
    Private Sub tmUplStop3_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmUplStop3.Validated
        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 3 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0
                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStart3.Value.Hour * 3600 + tmUplStart3.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStop3.Value.Hour * 3600 + tmUplStop3.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If
                If timeOffset < boundOffset Then
                    MsgBox("Please arrange time respectively on one day")
                    tmUplStop3.Value = New System.DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart3.Value.Hour, tmUplStart3.Value.Minute, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same stop-after-start check for window 4. It pairs with tmUplStart4_Validated,
    ''' which in turn compares against tmUplStop3.
    ''' </summary>
    Private Sub tmUplStop4_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmUplStop4.Validated
        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 4 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0
                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStart4.Value.Hour * 3600 + tmUplStart4.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStop4.Value.Hour * 3600 + tmUplStop4.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If
                If timeOffset < boundOffset Then
                    MsgBox("Please arrange time respectively on one day")
                    tmUplStop4.Value = New System.DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart4.Value.Hour, tmUplStart4.Value.Minute, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same stop-after-start check for window 5, only when numTotalUpl is at least 5.
    ''' </summary>
    Private Sub tmUplStop5_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmUplStop5.Validated
        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 5 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0
                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStart5.Value.Hour * 3600 + tmUplStart5.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStop5.Value.Hour * 3600 + tmUplStop5.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If
                If timeOffset < boundOffset Then
                    MsgBox("Please arrange time respectively on one day")
                    tmUplStop5.Value = New System.DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart5.Value.Hour, tmUplStart5.Value.Minute, 0)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Does the same stop-after-start check for window 6, the last window these handlers cover,
    ''' only when numTotalUpl is at least 6.
    ''' </summary>
    Private Sub tmUplStop6_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmUplStop6.Validated
        If UploadMode.Text = "Multi-Interval" Then
            If numTotalUpl.Value >= 6 Then
                Dim baseSeconds As Integer = 0
                Dim boundOffset As Integer = 0
                Dim timeOffset As Integer = 0
                baseSeconds = tmUplStart1.Value.Hour * 3600 + tmUplStart1.Value.Minute * 60
                boundOffset = tmUplStart6.Value.Hour * 3600 + tmUplStart6.Value.Minute * 60
                If boundOffset > baseSeconds Then
                    boundOffset = boundOffset - baseSeconds
                Else
                    boundOffset = 86400 - baseSeconds + boundOffset
                End If
                timeOffset = tmUplStop6.Value.Hour * 3600 + tmUplStop6.Value.Minute * 60
                If timeOffset > baseSeconds Then
                    timeOffset = timeOffset - baseSeconds
                Else
                    timeOffset = 86400 - baseSeconds + timeOffset
                End If
                If timeOffset < boundOffset Then
                    MsgBox("Please arrange time respectively on one day")
                    tmUplStop6.Value = New System.DateTime(Date.Now.Year, Date.Now.Month, Date.Now.Day, tmUplStart6.Value.Hour, tmUplStart6.Value.Minute, 0)
                End If
            End If
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Sets the shared counter mClientCnt back to zero.
    ''' </summary>
    Private Sub clearInstanceNumber()
        mClientCnt = 0
    End Sub

    ''' <summary>
    ''' Returns the folder holding the running assembly's file. It is Shared, so it can be called
    ''' without a form instance.
    ''' </summary>
    Public Shared Function GetAppPath() As String
        Return Path.GetDirectoryName(GetExecutingAssembly().Location)
    End Function

    ''' <summary>
    ''' Opens the about box modally; mnAbout_Click does exactly the same.
    ''' </summary>
    Private Sub HelpToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem1.Click
        Dim frmAbout As New AboutForm
        frmAbout.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds the help path from the application folder, the CL30\Help subfolder and
    ''' InitialFileHelp, then starts it as a process so the system opens the file. Any failure, such
    ''' as a missing file, ends in one generic error box titled with ProgramName.
    ''' </summary>
    Private Sub mnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnHelp.Click
        Try
            Dim ProcessForHelp As New Process
            ProcessForHelp.StartInfo.FileName = My.Application.Info.DirectoryPath & "\CL30\Help\" & InitialFileHelp
            ProcessForHelp.Start()
        Catch ex As Exception
            MessageBox.Show("Can't open Help File.", ProgramName & " - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAbout.Click
        Dim frmAbout As New AboutForm
        frmAbout.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reads the whole configuration from the device. It checks the channel exists and is
    ''' connected, asks for confirmation, and then runs each read group in turn. Any failed group
    ''' stops the sequence by throwing mHwConfig.ErrMessage, which is shown, so nothing after the
    ''' failure updates the form.
    ''' </summary>
    Private Sub mnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnRead.Click
        If mHwConfig.CurrentChannel Is Nothing Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        Else
            If mHwConfig.CurrentChannel.Connected = False Then
                MsgBox("USB Port is disconnected")
                Exit Sub
            End If
        End If
        If MsgBox("Do you want to read register?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        Try
            ' The progress steps add up to 4, 8, 28, 36, 52, 60 and 76 before Value jumps to
            ' Maximum. They show rough progress only and do not depend on the bar's Maximum.
            progressBar.Visible = True
            progressBar.Value = 0
            progressBar.Step = 4
            progressBar.PerformStep()
            If Not mHwConfig.DoRegProg("ReadSystem", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.PerformStep()
            If Not mHwConfig.DoRegProg("ReadNetwork", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 20
            progressBar.PerformStep()
            If Not mHwConfig.DoRegProg("ReadDigital", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 8
            progressBar.PerformStep()
            If Not mHwConfig.DoRegProg("ReadAnalog", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()
            If Not mHwConfig.DoRegProg("ReadCalendar", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 8
            progressBar.PerformStep()
            If Not mHwConfig.DoRegProg("ReadCalibrate", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()
            ' The register data has to be turned into object data before the binding sources are
            ' refreshed and the non-bound controls are filled, otherwise the form would show the
            ' previous values.
            mHwConfig.UpdateObjectData()
            RefreshAllBindingSource()
            GetFromNonBindingData()
            progressBar.Value = progressBar.Maximum

            ' The record chart is redrawn on a fresh bitmap the size of picBoxRec so it matches
            ' the newly read intervals.
            Dim recBitmap As New Bitmap(picBoxRec.Width, picBoxRec.Height)
            drawTableRec(recBitmap)
            brushItvRec(recBitmap)

            MsgBox("Read config completely")
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Runs on success and on failure, so the progress bar never stays visible after the
            ' operation.
            progressBar.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Writes the form's configuration to the device and asks it to save. Both interval checks must
    ''' pass before the user is even asked to confirm.
    ''' </summary>
    Private Sub mnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnWrite.Click
        If mHwConfig.CurrentChannel Is Nothing Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        Else
            If mHwConfig.CurrentChannel.Connected = False Then
                MsgBox("USB Port is disconnected")
                Exit Sub
            End If
        End If
        If chkRecordInterval() = False Then
            MsgBox("Please arrange time respectively on one day")
            Exit Sub
        End If
        If chkUploadInterval() = False Then
            MsgBox("Please arrange time respectively on one day")
            Exit Sub
        End If
        If MsgBox("Do you want to write register?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        Try
            progressBar.Visible = True
            progressBar.Value = 0
            ' The connection is tested again after the confirmation box. A disconnect while the
            ' dialog was open then goes through the same catch path as any other write error.
            If mHwConfig.CurrentChannel Is Nothing Then
                Throw New Exception("USB Port is disconnected")
            Else
                If mHwConfig.CurrentChannel.Connected = False Then
                    Throw New Exception("USB Port is disconnected")
                End If
            End If

            progressBar.Step = 4
            progressBar.PerformStep()

            ' The unbound controls are copied back first, and then UpdateRegData builds the
            ' register data that the write groups send. Reversing these two would write stale
            ' values.
            SetToNonBindingData()
            mHwConfig.UpdateRegData()

            ' Only the Network, Digital, Analog and Calendar groups are written. System and
            ' Calibrate are read but not written here.
            If Not mHwConfig.DoRegProg("WriteNetwork", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 20
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("WriteDigital", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("WriteAnalog", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 20
            progressBar.PerformStep()

            If Not mHwConfig.DoRegProg("WriteCalendar", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            progressBar.Step = 16
            progressBar.PerformStep()

            ' After the groups are written, the save command is sent. Success is judged only by
            ' the reply containing "SVCR>OK"; any other reply raises "Save config fail".
            Dim cmdSVCR() As Byte = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(cmdSVCR) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            progressBar.PerformStep()

            Dim rcvData() As Byte = mHwConfig.CurrentChannel.GetByteData()
            If Not System.Text.Encoding.ASCII.GetString(rcvData).Contains("SVCR>OK") Then
                Throw New Exception("Save config fail")
            End If

            progressBar.Value = progressBar.Maximum
            MsgBox("Save Config OK")

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            progressBar.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' After importing, redraws the record chart so it reflects the imported interval settings.
    ''' </summary>
    Private Sub mnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnImport.Click
        Import_Config_File()
        Dim recBitmap As New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(recBitmap)
        brushItvRec(recBitmap)
    End Sub

    ''' <summary>
    ''' Hands the export entirely to Export_Config_File and does not redraw the form.
    ''' </summary>
    Private Sub mnExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnExport.Click
        Export_Config_File()
    End Sub

    ''' <summary>
    ''' Opens the RTCDisp dialog owned by mHwConfig modally; the toolbar button tsBtnRTC does the
    ''' same.
    ''' </summary>
    Private Sub mnRTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnRTC.Click
        mHwConfig.RTCDisp.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the CompDisp dialog owned by mHwConfig modally.
    ''' </summary>
    Private Sub mnAiComp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAiComp.Click
        mHwConfig.CompDisp.ShowDialog()
    End Sub

#Region " MenuStrip "

    ''' <summary>
    ''' Clears the status label and switches the timer off, so each time it is enabled it clears the
    ''' message just once.
    ''' </summary>
    Private Sub tmrShowSt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowSt.Tick
        tlsLabel.Text = ""
        tmrShowSt.Enabled = False
    End Sub

#End Region

#Region "Digital Type"

    ''' <summary>
    ''' The On/Off labels and text boxes for input 1 are shown only while the status option is
    ''' selected.
    ''' </summary>
    Private Sub radDi1Status_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDi1Status.CheckedChanged
        If radDi1Status.Checked = True Then
            lbDi1On.Visible = True
            lbDi1Off.Visible = True
            txtDi1On.Visible = True
            txtDi1Off.Visible = True
        Else
            lbDi1On.Visible = False
            lbDi1Off.Visible = False
            txtDi1On.Visible = False
            txtDi1Off.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Reads radDi1Status rather than its own button, so whichever button of the pair raises the
    ''' event, the On/Off fields follow the status option. Checking Counter unchecks Status and
    ''' hides them.
    ''' </summary>
    Private Sub radDi1Counter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDi1Counter.CheckedChanged
        If radDi1Status.Checked = True Then
            lbDi1On.Visible = True
            lbDi1Off.Visible = True
            txtDi1On.Visible = True
            txtDi1Off.Visible = True
        Else
            lbDi1On.Visible = False
            lbDi1Off.Visible = False
            txtDi1On.Visible = False
            txtDi1Off.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Works like input 1's status handler, but for the input 2 On/Off labels and text boxes.
    ''' </summary>
    Private Sub radDi2Status_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDi2Status.CheckedChanged
        If radDi2Status.Checked = True Then
            lbDi2On.Visible = True
            lbDi2Off.Visible = True
            txtDi2On.Visible = True
            txtDi2Off.Visible = True
        Else
            lbDi2On.Visible = False
            lbDi2Off.Visible = False
            txtDi2On.Visible = False
            txtDi2Off.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Like the input 1 counter handler, it looks at radDi2Status, so both handlers give the same
    ''' visibility.
    ''' </summary>
    Private Sub radDi2Counter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDi2Counter.CheckedChanged
        If radDi2Status.Checked = True Then
            lbDi2On.Visible = True
            lbDi2Off.Visible = True
            txtDi2On.Visible = True
            txtDi2Off.Visible = True
        Else
            lbDi2On.Visible = False
            lbDi2Off.Visible = False
            txtDi2On.Visible = False
            txtDi2Off.Visible = False
        End If
    End Sub

#End Region

#Region "Command select"

    ''' <summary>
    ''' Matches on the item text: "Create device" shows the creation panel, "Edit device" shows the
    ''' chkRemain box, and any other item hides both.
    ''' </summary>
    Private Sub cbxCommand_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCommand.SelectedIndexChanged
        If cbxCommand.Text.Contains("Create device") Then
            pnlCreate.Visible = True
            chkRemain.Visible = False
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            pnlCreate.Visible = False
            chkRemain.Visible = True
        Else
            pnlCreate.Visible = False
            chkRemain.Visible = False
        End If
    End Sub

#End Region

#Region " ToolStrip "

    ''' <summary>
    ''' Opens the same RTCDisp dialog as the RTC menu item.
    ''' </summary>
    Private Sub tsBtnRTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnRTC.Click
        mHwConfig.RTCDisp.ShowDialog()
    End Sub

#End Region

#Region " RTC Calibrate "

    ''' <summary>
    ''' Starts or stops the device's clock output. The button caption doubles as the state: "Run"
    ''' sends TGEN01 and "Stop" sends TGEN00. Only a reply containing "TGEN&gt;OK" flips the caption
    ''' and enables the frequency box, the calibrate button and the save button while the output
    ''' runs. Any other reply leaves the state unchanged and reports "Send command fail".
    ''' </summary>
    Private Sub btnGenClk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenClk.Click
        If mHwConfig.CurrentChannel Is Nothing Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        Else
            If mHwConfig.CurrentChannel.Connected = False Then
                MsgBox("USB Port is disconnected")
                Exit Sub
            End If
        End If

        Try
            Dim sendMsg() As Byte = New Byte(0) {}
            If btnGenClk.Text.Contains("Run") Then
                sendMsg = System.Text.Encoding.ASCII.GetBytes("#FFTGEN01" & vbCr)
            ElseIf btnGenClk.Text.Contains("Stop") Then
                sendMsg = System.Text.Encoding.ASCII.GetBytes("#FFTGEN00" & vbCr)
            End If
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(sendMsg) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            Dim rcvData() As Byte = mHwConfig.CurrentChannel.GetByteData()
            Dim rcvStr As String = System.Text.Encoding.ASCII.GetString(rcvData)
            If rcvStr.Contains("TGEN>OK") Then
                If btnGenClk.Text.Contains("Run") Then
                    btnGenClk.Text = "Stop"
                    txtFreq.Enabled = True
                    btnCalRtc.Enabled = True
                    btnSvRtc.Enabled = True
                ElseIf btnGenClk.Text.Contains("Stop") Then
                    btnGenClk.Text = "Run"
                    txtFreq.Enabled = False
                    btnCalRtc.Enabled = False
                    btnSvRtc.Enabled = False
                End If
            Else
                Throw New Exception("Send command fail")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the current clock calibration with the TREA command. The reply is expected to start
    ''' with "TREA&gt;". Characters 5-6 are a hex sign byte and 7-8 a hex value; the value is masked
    ''' with 63 to keep its low six bits, giving a result from -63 to 63. Example: "TREA&gt;0115"
    ''' gives sign 1 and value 0x15 = 21, so the box shows -21. A sign other than 0 or 1 shows 0.
    ''' </summary>
    Private Sub btnRdCalRtc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdCalRtc.Click
        If mHwConfig.CurrentChannel Is Nothing Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        Else
            If mHwConfig.CurrentChannel.Connected = False Then
                MsgBox("USB Port is disconnected")
                Exit Sub
            End If
        End If

        Try
            Dim sendMsg() As Byte = New Byte(0) {}
            sendMsg = System.Text.Encoding.ASCII.GetBytes("#FFTREA" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(sendMsg) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            Dim rcvData() As Byte = mHwConfig.CurrentChannel.GetByteData()
            Dim rcvStr As String = System.Text.Encoding.ASCII.GetString(rcvData)
            Dim rcvSign As Byte = 0
            Dim rcvValue As Byte = 0
            Dim tmpValue As SByte = 0
            If rcvStr.Contains("TREA>0") Then
                rcvSign = Convert.ToByte(rcvStr.Substring(5, 2), 16)
                rcvValue = Convert.ToByte(rcvStr.Substring(7, 2), 16)
                rcvValue = rcvValue And 63
                If rcvSign = 0 Then         'Positive
                    tmpValue = CSByte(rcvValue)
                ElseIf rcvSign = 1 Then     'Negative
                    ' The multiplication is done in Integer, so the negative result fits before
                    ' CSByte narrows it; the mask keeps it no lower than -63.
                    tmpValue = CSByte(rcvValue * -1)
                End If
                txtCalRtc.Text = tmpValue.ToString
            Else
                Throw New Exception("Send command fail")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the measured frequency into a calibration step and sends it with TCAL. The offset is
    ''' (512 - measured)/512 scaled by 1e6, that is, in millionths relative to 512. A positive
    ''' offset is divided by 4.069 and sent with sign 00; a negative one is negated, divided by
    ''' 2.035, and sent with sign 01. Steps above 63 are refused, and a value too large for CByte
    ''' fails in conversion and is shown as an error.
    ''' </summary>
    Private Sub btnCalRtc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalRtc.Click
        If mHwConfig.CurrentChannel Is Nothing Then
            MsgBox("USB Port is disconnected")
            Exit Sub
        Else
            If mHwConfig.CurrentChannel.Connected = False Then
                MsgBox("USB Port is disconnected")
                Exit Sub
            End If
        End If

        Try
            If Not IsNumeric(txtFreq.Text) Then
                Throw New Exception("Please put number only")
            End If
            Dim freqMeter As Single = CSng(txtFreq.Text)
            Dim freqOffset As Single = 0.0F
            Dim hexResult As String = ""
            freqOffset = (512.0F - freqMeter) / 512.0F
            freqOffset *= 1000000.0F
            Dim sendMsg() As Byte = New Byte(0) {}
            Dim rcvData() As Byte = New Byte(0) {}
            ' Example: 511.99 gives about 19.5, and 19.5 / 4.069 rounds to 5, sent as "#FFTCAL00"
            ' plus the text for 5. For 512.01 the offset is about -19.5, and 19.5 / 2.035 rounds
            ' to 10, sent with "#FFTCAL01".
            If freqOffset >= 0 Then
                Dim valCal As Byte = CByte(freqOffset / (4.069))
                If valCal > 63 Then
                    Throw New Exception("Error is over range")
                End If
                ' Copies only the first byte of the two-byte value (the low byte on a
                ' little-endian machine) into the one-byte buffer, and ConvByteToAscii turns that
                ' byte into the command text.
                System.Array.ConstrainedCopy(System.BitConverter.GetBytes(CType(valCal, Int16)), 0, sendMsg, 0, 1)
                hexResult = ConvByteToAscii(sendMsg)
                sendMsg = System.Text.Encoding.ASCII.GetBytes("#FFTCAL00" & hexResult & vbCr)
            Else
                Dim valCal As Byte = CByte((freqOffset / (2.035)) * -1)
                If valCal > 63 Then
                    Throw New Exception("Error is over range")
                End If
                System.Array.ConstrainedCopy(System.BitConverter.GetBytes(CType(valCal, Int16)), 0, sendMsg, 0, 1)
                hexResult = ConvByteToAscii(sendMsg)
                sendMsg = System.Text.Encoding.ASCII.GetBytes("#FFTCAL01" & hexResult & vbCr)
            End If
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(sendMsg) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            rcvData = mHwConfig.CurrentChannel.GetByteData()
            hexResult = System.Text.Encoding.ASCII.GetString(rcvData)
            ' Success is judged only by the reply containing "TCAL>OK"; the calibration value is
            ' not read back here.
            If Not hexResult.Contains("TCAL>OK") Then
                Throw New Exception("Send command fail")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then sends the same save command used by the configuration write.
    ''' This handler does not test the channel before using it. "Save Config OK" appears only if the
    ''' reply contains "SVCR&gt;OK"; any other reply ends silently, and a failed send shows the
    ''' channel's ErrMessage.
    ''' </summary>
    Private Sub btnSvRtc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvRtc.Click
        If MsgBox("Do you want to save register into flash?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        Try
            Dim cmdSVCR() As Byte = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(cmdSVCR) Then
                MsgBox(mHwConfig.CurrentChannel.ErrMessage)
                Exit Sub
            End If
            Dim rcvData() As Byte = mHwConfig.CurrentChannel.GetByteData()
            If System.Text.Encoding.ASCII.GetString(rcvData).Contains("SVCR>OK") Then
                MsgBox("Save Config OK")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

End Class
