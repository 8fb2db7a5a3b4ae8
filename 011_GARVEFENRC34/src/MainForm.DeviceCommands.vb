' Part of the main window that connects a module's configuration objects to the form's controls
' and sends configuration commands to the module. Event handlers copy network and database values
' into controls and back, and switch which controls are enabled or visible. The read, write and
' reboot buttons follow one pattern: ask for confirmation, run DoRegProg on mHwConfig, then move
' data between register values, objects and bound controls in a fixed order. Single commands are
' each built as one byte frame addressed by the module's MAC and sent over
' mHwConfig.CurrentChannel, and success is judged by an OK token in the reply. After a reboot the
' code waits while tmrReboot counts mRebootTicksLeft down, then reads the registers back, and
' shared helpers at the end turn MAC and IPv4 text into byte arrays.
Imports System.Text
Imports System.Threading
Imports MELVANEX


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Member Variables "

#End Region


#Region " Methods and Functions "
    '*******************************************************************
    '*******************************************************************
    '  Date    Nov 21th, 2013
    '
    '  Form 函式, 和操作介面有關
    '  所有和資料無關的介面上的控制都在這一段
    '*******************************************************************
    '*******************************************************************
#Region " Form method and function "

    '*******************************************************************
    '*******************************************************************
    '  資料取代事件
    '*******************************************************************
    '*******************************************************************
#Region " NetworkInfo, DatabaseInfo and SystemInfo "

    '*******************************************************************
    '*******************************************************************
    '  Get 事件 ( 取出網路資訊與設定 )
    '
    '  設定 Form 物件 資料顯示 的地方
    '  mNetwork 有可能會是 Nothing !
    '*******************************************************************
    '*******************************************************************
    Private Sub NetworkInfo_GetDataSource() Handles mNetwork.NetworkInfo_GetDataSource
        ' Socket_Type values 1, 2 and 3 select combo entries 0, 1 and 2. Any other value only
        ' shows Unknown and leaves cbxSocket on whatever it already held.
        If mNetwork.Socket_Type = 1 Then
            txtDataType.Text = "UDP Mode"
            cbxSocket.SelectedIndex = 0
        ElseIf mNetwork.Socket_Type = 2 Then
            txtDataType.Text = "TCP Mode (Client)"
            cbxSocket.SelectedIndex = 1
        ElseIf mNetwork.Socket_Type = 3 Then
            txtDataType.Text = "TCP Mode (Server)"
            cbxSocket.SelectedIndex = 2
        Else
            txtDataType.Text = "Unknown"
        End If
        ' These updaters run for every Socket_Type, including the Unknown case.
        UpdateAdvancedMode(mNetwork.Redirect_Ctrl)
        UpdateSignal(mNetwork.Signal_Level)
        UpdateRegisterStatus(mNetwork.Reg_Status)
        UpdateOperatorName(mNetwork.Net_Operator)
        UpdateNetworkMode(mNetwork.Net_Mode, mNetwork.Net_System_Mode)
    End Sub


    '*******************************************************************
    '*******************************************************************
    '  Set 事件 Database
    '
    '  mDbase 應該不會是 Nothing
    '*******************************************************************
    '*******************************************************************
    Private Sub DatabaseInfo_SetDataSource() Handles mDbase.DatabaseInfo_SetDataSource
        ' txtDevice1 overrides txtDevice whenever the two differ, so Device_Name always ends up
        ' holding txtDevice1.Text. txtDevice only decides the value when both boxes already match.
        mDbase.Device_Name = txtDevice.Text
        If Not (txtDevice1.Text = txtDevice.Text) Then
            mDbase.Device_Name = txtDevice1.Text
        End If
    End Sub

    '*******************************************************************
    '*******************************************************************
    '  GET 事件 取出資料庫相關內容
    '*******************************************************************
    '*******************************************************************
    Private Sub DatabaseInfo_GetDataSource() Handles mDbase.DatabaseInfo_GetDataSource
        ' Both boxes get the same name, so right after a load DatabaseInfo_SetDataSource writes
        ' back that same name.
        txtDevice.Text = mDbase.Device_Name
        txtDevice1.Text = mDbase.Device_Name
    End Sub

#End Region


#Region " Fix Ip address Group Box "

    Private Sub chkFixIp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFixIp.CheckedChanged
        grpFixIp.Enabled = chkFixIp.Checked
        ' A fixed IP forces fixed DNS on and locks that box. Setting chkFixDns.Checked here raises
        ' chkFixDns_CheckedChanged, which enables or disables grpFixDns to match. Clearing fixed
        ' IP also clears and unlocks fixed DNS.
        If chkFixIp.Checked Then
            chkFixDns.Enabled = False
            chkFixDns.Checked = True
        Else
            chkFixDns.Enabled = True
            chkFixDns.Checked = False
        End If
    End Sub

    Private Sub chkFixDns_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFixDns.CheckedChanged
        grpFixDns.Enabled = chkFixDns.Checked
    End Sub

#End Region

#Region " Progress Bar "

    Private Sub ShowProgress(ByVal percent As Int32) Handles mHwConfig.ProgressRegProg
        ' Scales a 0 to 100 percentage to the bar's own range. With Maximum 200, 40 percent gives
        ' Value 80. The division yields a Double, which is converted back to an integer on
        ' assignment.
        ProgressBar.Value = percent * ProgressBar.Maximum / 100
        ' Processes pending window messages so the new value is painted before control returns to
        ' the code that raised the event.
        Application.DoEvents()
    End Sub

#End Region


#Region "BUTTON READ AND WRITE EVENTS"
    Private Sub tsBtnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnRead.Click, mnRead.Click

        ' The toolbar button and the menu item share this handler. mSystem is re-read from the
        ' binding source on every click, so the model name and MAC used below follow the currently
        ' selected record.
        mSystem = BscSystemInfo.DataSource

        ' Answering No returns before the progress bar or status text change, so the form stays as
        ' it was.
        If MessageBox.Show("Do you want to read register?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ProgressBar.Value = 0
        ProgressBar.Visible = True
        tsStatus.Text = "Module is being read."
        ' The order matters. Registers are read from the module first, then copied into objects,
        ' then the bound controls refresh and finally the unbound controls are filled. Any failure
        ' lands in the Catch and is shown with the model name, including a False from DoRegProg
        ' that is turned into an exception.
        Try
            '// do read reg process
            If Not mHwConfig.DoRegProg("ReadConfig", mSystem.MAC_Address) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            '// update database to register value
            mHwConfig.UpdateObjectData()

            '// refresh date from objects
            RefreshAllBindingSource()

            '// refresh non-binding data from objects
            GetFromNonBindingData()

            tsStatus.Text = ""
            MessageBox.Show("Read config completely.", mSystem.Model_Name)

        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        Finally
            ' The bar is hidden on success and on failure, but the status text is only cleared on
            ' success.
            ProgressBar.Visible = False
        End Try

    End Sub


    Private Sub tsBtnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnWrite.Click, mnWrite.Click

        mSystem = BscSystemInfo.DataSource

        If MessageBox.Show("Do you want to write register?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        ProgressBar.Value = 0
        ProgressBar.Visible = True
        tsStatus.Text = "Module is being written."

        ' Writing runs the read sequence in reverse: unbound controls go into objects, objects go
        ' into register values, and then DoRegProg sends them. Only after that are the save and
        ' reboot frames sent, and the registers are read back at the end so the form shows what
        ' the module reports.
        Try
            '// write non-binding data to objects
            Me.SetToNonBindingData()

            '// write database to register value
            mHwConfig.UpdateRegData()

            '// do write reg process
            If Not mHwConfig.DoRegProg("WriteConfig", mSystem.MAC_Address) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            '// save config to NVRAM
            Dim xCmd As Byte()
            Dim xRcv As Byte()
            Dim xCmdString As String
            Dim xMacString As String

            '// prepare command string
            xMacString = mSystem.MAC_Address
            ' Each Remove drops the first remaining dash, so five calls turn a six-group dashed
            ' MAC into twelve hex digits. If a dash is missing, IndexOf returns -1, Remove throws,
            ' and the Catch reports the error.
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)

            '// UDP command format
            '//     1 Byte pre-char, 6 Bytes MAC Address, 6 Bytes command, 1 Byte CR char
            xMacString = "*" & xMacString & "*"
            ' With the two asterisks the MAC text is 14 characters, which exactly fills indexes 0
            ' to 13 of this array.
            xCmd = New Byte(13) {}
            Encoding.ASCII.GetBytes(xMacString, 0, xMacString.Length, xCmd, 0)
            xCmdString = "#FFSVCR" & ControlChars.Cr
            ' #FFSVCR plus CR is 8 characters, so the upper bound becomes 21 and the frame is 22
            ' bytes. The command is written from index 14 on, and Preserve keeps the MAC prefix.
            ReDim Preserve xCmd(13 + xCmdString.Length)
            Encoding.ASCII.GetBytes(xCmdString, 0, xCmdString.Length, xCmd, 14)

            '// send command
            If Not mHwConfig.CurrentChannel.SendMessage(xCmd) Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If

            '// receive result
            xRcv = mHwConfig.CurrentChannel.GetByteData
            ' The reply is decoded as ASCII and only searched for the SVCR>OK token. Any other
            ' text, including an empty reply, raises the save error.
            xCmdString = Encoding.ASCII.GetString(xRcv)
            If Not (xCmdString.Contains("SVCR>OK")) Then
                Throw New Exception("Save config fail")
            End If

            '// Reboot module
            tsStatus.Text = "Module is being rebooted."
            ProgressBar.Value = 0

            '// UDP command format
            '//     1 Byte pre-char, 6 Bytes MAC Address, 6 Bytes command, 1 Byte CR char
            xCmd = New Byte(13) {}
            Encoding.ASCII.GetBytes(xMacString, 0, xMacString.Length, xCmd, 0)
            xCmdString = "#FFREST" & ControlChars.Cr
            ReDim Preserve xCmd(13 + xCmdString.Length)
            Encoding.ASCII.GetBytes(xCmdString, 0, xCmdString.Length, xCmd, 14)

            '// send command
            If Not mHwConfig.CurrentChannel.SendMessage(xCmd) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            '// receive result
            xRcv = mHwConfig.CurrentChannel.GetByteData
            xCmdString = Encoding.ASCII.GetString(xRcv)
            ' A reply without REST>OK raises the same message text as the save step.
            If Not (xCmdString.Contains("REST>OK")) Then
                Throw New Exception("Save config fail")
            End If
            '****************************************************

            mRebootTicksLeft = 21
            tmrReboot.Interval = 500
            tmrReboot.Enabled = True
            ' Spins the message loop so tmrReboot, a Windows Forms timer, can tick on this thread.
            ' Without DoEvents mRebootTicksLeft never reaches 0 and this loop never exits.
            ' Starting from 21, the wait is 20 ticks of 500 ms plus one of 1000 ms, about 11
            ' seconds.
            Do
                Application.DoEvents()
            Loop Until mRebootTicksLeft = 0

            '****************************************************
            '// do read reg process
            ProgressBar.Value = 0
            tsStatus.Text = "Module is being read."

            If Not mHwConfig.DoRegProg("ReadConfig", mSystem.MAC_Address) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            '// update database to register value
            mHwConfig.UpdateObjectData()

            '// refresh date from objects
            RefreshAllBindingSource()

            '// refresh non-binding data from objects
            GetFromNonBindingData()
            '****************************************************

            tsStatus.Text = ""
            MessageBox.Show("Save Config OK", mSystem.Model_Name)

        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        Finally

            ProgressBar.Visible = False

        End Try

        ' Reached on every path, because the Catch takes any Exception.
        Cursor = Cursors.Default

    End Sub

    Private Sub tsBtnReboot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnReboot.Click, mnReboot.Click


        mSystem = BscSystemInfo.DataSource

        If MessageBox.Show("Do you want to reboot this module?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' Sends the same reboot frame that ends a write, but without the register write or save
        ' step before it. It then waits on tmrReboot and reads the registers back.
        Try
            Dim xCmd As Byte()
            Dim xRcv As Byte()
            Dim xCmdString As String
            Dim xMacString As String

            '// prepare command string
            xMacString = mSystem.MAC_Address
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)

            '// UDP command format
            '//     1 Byte pre-char, 6 Bytes MAC Address, 6 Bytes command, 1 Byte CR char
            xMacString = "*" & xMacString & "*"
            xCmd = New Byte(13) {}
            Encoding.ASCII.GetBytes(xMacString, 0, xMacString.Length, xCmd, 0)
            xCmdString = "#FFREST" & ControlChars.Cr
            ReDim Preserve xCmd(13 + xCmdString.Length)
            Encoding.ASCII.GetBytes(xCmdString, 0, xCmdString.Length, xCmd, 14)

            '// send command
            If Not mHwConfig.CurrentChannel.SendMessage(xCmd) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            '// receive result
            xRcv = mHwConfig.CurrentChannel.GetByteData
            xCmdString = Encoding.ASCII.GetString(xRcv)
            If Not (xCmdString.Contains("REST>OK")) Then
                Throw New Exception("Save config fail")
            End If

            tsStatus.Text = "Module is being rebooted."
            ProgressBar.Value = 0
            ' The bar is only shown after the module has acknowledged the reboot, so a refused
            ' command leaves it hidden.
            ProgressBar.Visible = True

            mRebootTicksLeft = 21
            tmrReboot.Interval = 500
            tmrReboot.Enabled = True

            ' Same wait as after a write: about 11 seconds of pumped messages until tmrReboot
            ' brings mRebootTicksLeft to 0.
            Do
                Application.DoEvents()
            Loop Until mRebootTicksLeft = 0

            '****************************************************
            '// do read reg process

            tsStatus.Text = "Module is being read."

            ProgressBar.Value = 0

            If Not mHwConfig.DoRegProg("ReadConfig", mSystem.MAC_Address) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            '// update database to register value
            mHwConfig.UpdateObjectData()

            '// refresh date from objects
            RefreshAllBindingSource()

            '// refresh non-binding data from objects
            GetFromNonBindingData()
            '****************************************************

            tsStatus.Text = ""
            MessageBox.Show("Reboot module completely", mSystem.Model_Name)

        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        Finally
            ProgressBar.Visible = False
        End Try

    End Sub

#End Region

    Private Sub tmrStatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrStatus.Tick
        ' Disabling the timer first makes it one-shot: each start clears the status text once.
        tmrStatus.Enabled = False
        tsStatus.Text = ""
    End Sub

    Private Sub mnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnAbout.Click
        ' The dialog held by mHwConfig opens modally, blocking the main form until it closes.
        mHwConfig.AboutFrm.ShowDialog()
    End Sub

    Private Sub mnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnHelp.Click

        mSystem = BscSystemInfo.DataSource

        Try
            Dim sprocess As Process = New Process
            ' The path is the program folder, then a folder named after the model, then Help, then
            ' the model name followed by " Utility.pdf". Any failure to start the process, such as
            ' a missing file, shows the error box instead.
            sprocess.StartInfo.FileName = My.Application.Info.DirectoryPath & "\" & mSystem.Model_Name & "\Help\" & mSystem.Model_Name & " Utility.pdf"
            sprocess.Start()
        Catch ex As Exception
            MessageBox.Show("Can't open Help File.", mSystem.Model_Name & " Utility - Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub chkDelimit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDelimit.CheckedChanged
        gpbDlm.Enabled = chkDelimit.Checked
    End Sub

    Private Sub chkPacket_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPacket.CheckedChanged
        nudPakLen.Enabled = chkPacket.Checked
    End Sub

    Private Sub chkTmr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTmr.CheckedChanged
        nudForc.Enabled = chkTmr.Checked
    End Sub


    Private Sub radDlm1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radDlm1.CheckedChanged
        ' Checking radDlm1 hides the four controls for the second delimiter, and any other choice
        ' shows them again.
        If radDlm1.Checked Then
            nudDlmHex2.Visible = False
            chkStrip2.Visible = False
            labelDlm2.Visible = False
            lbDelRange2.Visible = False
        Else
            nudDlmHex2.Visible = True
            chkStrip2.Visible = True
            labelDlm2.Visible = True
            lbDelRange2.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Counts mRebootTicksLeft down from 21. Ticks that leave 20 down to 2 advance the bar. The
    ''' tick that leaves 1 fills the bar and stretches the last interval to 1000 ms. The tick that
    ''' leaves 0 stops the timer, which ends the wait loop.
    ''' </summary>
    Private Sub tmrReboot_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrReboot.Tick

        mRebootTicksLeft -= 1
        If mRebootTicksLeft = 1 Then
            ProgressBar.Value = ProgressBar.Maximum
            tmrReboot.Interval = 1000
        ElseIf mRebootTicksLeft = 0 Then
            tmrReboot.Enabled = False
        Else
            ' Each tick adds 500 divided by Maximum. With Maximum 100 that is 5, so the 19 ticks
            ' that leave 20 down to 2 raise the bar from 0 to 95 before the next tick sets it
            ' full.
            ProgressBar.Value += (500 / ProgressBar.Maximum)
        End If

    End Sub

    Private Sub mnModem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnModem.Click
        mHwConfig.ModemFrm.ShowDialog()
    End Sub

    Private Sub tsBtnRTC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBtnRTC.Click, mnRTC.Click
        mHwConfig.RTCFrm.ShowDialog()
    End Sub
#End Region

#Region "BUTTON FOR LOGGER AND VERSION"
    Private Sub btnRdLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdLog.Click
        ' Sends the log read command, collects reply chunks into txtStat until the channel reports
        ' a receive timeout, and then offers to save the text.
        mSystem = BscSystemInfo.DataSource
        Try

            txtStat.Text = ""

            Dim xCmd As Byte()
            Dim xRcv As Byte()
            Dim xCmdString As String
            Dim xMacString As String

            '// prepare command string
            xMacString = mSystem.MAC_Address
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)

            '// UDP command format
            '//     1 Byte pre-char, 6 Bytes MAC Address, 6 Bytes command, 1 Byte CR char
            xMacString = "*" & xMacString & "*"
            xCmd = New Byte(13) {}
            Encoding.ASCII.GetBytes(xMacString, 0, xMacString.Length, xCmd, 0)
            xCmdString = "#FFRLOG" & ControlChars.Cr
            ReDim Preserve xCmd(13 + xCmdString.Length)
            Encoding.ASCII.GetBytes(xCmdString, 0, xCmdString.Length, xCmd, 14)

            ' If CurrentChannel is not a bcChannelUDP, this assignment throws and the Catch shows
            ' the message. The timeout set here is the one ChkRecvTmo checks in the loop below.
            Dim xChannelUdp As bcChannelUDP = mHwConfig.CurrentChannel
            xChannelUdp.ReceiveTimeout = 2
            '// send command
            If Not xChannelUdp.SendMessage(xCmd) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            ' The loop only exits through ChkRecvTmo. Each pass sleeps 500 ms on the form's
            ' thread, so Refresh is called after text is appended to repaint the box while input
            ' stays blocked.
            Do
                'listening from port
                Thread.Sleep(500)
                If xChannelUdp.ChkRecvTmo() Then
                    Exit Do
                End If
                If xChannelUdp.UdpCntRecv > 0 Then
                    ' Set back to 2, the value used before sending, each time data has arrived and
                    ' before the chunk is read.
                    xChannelUdp.ReceiveTimeout = 2
                    '// receive result
                    xRcv = xChannelUdp.GetByteData
                    xCmdString = Encoding.ASCII.GetString(xRcv)
                    txtStat.Text += xCmdString
                    txtStat.SelectionStart = Len(txtStat.Text) 'переместить курсор в конец текста.
                    txtStat.ScrollToCaret() 'прокрутить текст до позиции курсора.
                    Refresh()
                End If

            Loop

            '****************************************************

            If txtStat.Text = "" Then

                ' Empty text means nothing arrived before the timeout, and the method returns here
                ' without offering to save.
                MessageBox.Show("Load log states completely.", mSystem.Model_Name)
                Exit Sub

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
            Exit Sub
        End Try

        ' Reached only when some log text arrived, because the empty case and every exception
        ' return earlier.
        If MessageBox.Show("Read logger state complete. Do you want to save it?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            '// do write log process
            Try
                Cursor = Cursors.WaitCursor
                svRec.Filter = "Text Files ( *.txt )|*.txt"
                If svRec.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Passing False overwrites an existing file instead of appending to it.
                    Dim xStream As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)
                    xStream.Write(txtStat.Text)
                    xStream.Close()
                    MessageBox.Show("Save file completely", mSystem.Model_Name)
                End If
            Catch ex As Exception
                MessageBox.Show("Error! " & ex.Message, mSystem.Model_Name)
            Finally
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub btnClrLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClrLog.Click

        mSystem = BscSystemInfo.DataSource
        If MessageBox.Show("Do you want to log state?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Try

            txtStat.Text = ""
            Dim xCmd As Byte()
            Dim xRcv As Byte()
            Dim xCmdString As String
            Dim xMacString As String

            '// prepare command string
            xMacString = mSystem.MAC_Address
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)

            '// UDP command format
            '//     1 Byte pre-char, 6 Bytes MAC Address, 6 Bytes command, 1 Byte CR char
            xMacString = "*" & xMacString & "*"
            xCmd = New Byte(13) {}
            Encoding.ASCII.GetBytes(xMacString, 0, xMacString.Length, xCmd, 0)
            xCmdString = "#FFCLOG" & ControlChars.Cr
            ReDim Preserve xCmd(13 + xCmdString.Length)
            Encoding.ASCII.GetBytes(xCmdString, 0, xCmdString.Length, xCmd, 14)

            Dim xChannelUdp As bcChannelUDP = mHwConfig.CurrentChannel
            ' ReceiveTimeout is 0 here, unlike the 2 used when reading the log, and the reply is
            ' read once with GetByteData.
            xChannelUdp.ReceiveTimeout = 0

            '// send command
            If Not xChannelUdp.SendMessage(xCmd) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            '// receive result
            xRcv = xChannelUdp.GetByteData
            xCmdString = Encoding.ASCII.GetString(xRcv)
            ' A reply without CLOG>OK shows nothing at all, and no exception is raised for that
            ' case.
            If xCmdString.Contains("CLOG>OK") Then
                txtStat.Text = ""
                MessageBox.Show("Clear log state completely.", mSystem.Model_Name)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        End Try

    End Sub

    Private Sub btnWrMacAddr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrMacAddr.Click

        mSystem = BscSystemInfo.DataSource
        Try
            Dim xCmd As Byte()
            Dim xRcv As Byte()
            Dim xCmdString As String
            Dim xMacString As String

            '// prepare command string
            xMacString = mSystem.MAC_Address
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)

            '// UDP command format
            '//     1 Byte pre-char, 6 Bytes MAC Address, 6 Bytes command, 1 Byte CR char
            xMacString = "*" & xMacString & "*"
            xCmd = New Byte(13) {}
            Encoding.ASCII.GetBytes(xMacString, 0, xMacString.Length, xCmd, 0)

            Dim xMacText As String
            ' The new MAC from txtWrMacAddr is stripped of five dashes the same way, so it must be
            ' typed with them. The frame is still addressed to the module by its current MAC.
            xMacText = txtWrMacAddr.Text
            xMacText = xMacText.Remove(xMacText.IndexOf("-"), 1)
            xMacText = xMacText.Remove(xMacText.IndexOf("-"), 1)
            xMacText = xMacText.Remove(xMacText.IndexOf("-"), 1)
            xMacText = xMacText.Remove(xMacText.IndexOf("-"), 1)
            xMacText = xMacText.Remove(xMacText.IndexOf("-"), 1)

            ' With twelve digits the command is 20 characters, which gives a 34-byte frame.
            xCmdString = "#FFWMAC" & xMacText & ControlChars.Cr
            ReDim Preserve xCmd(13 + xCmdString.Length)
            Encoding.ASCII.GetBytes(xCmdString, 0, xCmdString.Length, xCmd, 14)

            '// send command
            If Not mHwConfig.CurrentChannel.SendMessage(xCmd) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            '// receive result
            xRcv = mHwConfig.CurrentChannel.GetByteData
            xCmdString = Encoding.ASCII.GetString(xRcv)

            If Not (xCmdString.Contains("WMAC>OK")) Then
                Throw New Exception("Write MAC Address fail")
            End If

            MessageBox.Show("Write MAC Address OK", mSystem.Model_Name)

        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        End Try
    End Sub

    Private Sub btnWrSerial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrSerial.Click

        Try
            mSystem = BscSystemInfo.DataSource

            Dim xCmd As Byte()
            Dim xRcv As Byte()
            Dim xCmdString As String
            Dim xMacString As String

            '// prepare command string
            xMacString = mSystem.MAC_Address
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            xMacString = xMacString.Remove(xMacString.IndexOf("-"), 1)
            '// UDP command format
            '//     1 Byte pre-char, 6 Bytes MAC Address, 6 Bytes command, 1 Byte CR char
            xMacString = "*" & xMacString & "*"
            xCmd = New Byte(13) {}
            Encoding.ASCII.GetBytes(xMacString, 0, xMacString.Length, xCmd, 0)
            Dim xSerialText As String
            ' The serial text goes in as typed, so the frame length follows it: 14 bytes of
            ' address, 7 of command, the serial, then CR. Encoding.ASCII turns any non-ASCII
            ' character into a question mark.
            xSerialText = txtWrSerial.Text
            xCmdString = "#FFWSER" & xSerialText & ControlChars.Cr
            ReDim Preserve xCmd(13 + xCmdString.Length)
            Encoding.ASCII.GetBytes(xCmdString, 0, xCmdString.Length, xCmd, 14)

            '// send command
            If Not mHwConfig.CurrentChannel.SendMessage(xCmd) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            '// receive result
            xRcv = mHwConfig.CurrentChannel.GetByteData
            xCmdString = Encoding.ASCII.GetString(xRcv)

            If Not (xCmdString.Contains("WSER>OK")) Then
                Throw New Exception("Write Serial Number fail")
            End If

            MessageBox.Show("Write Serial Number OK.", mSystem.Model_Name)

        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        End Try
    End Sub

    ''' <summary>
    ''' Five dashes must be present, otherwise Remove gets -1 and throws. The remaining digits are
    ''' read two at a time as hex through the &amp;H prefix, so the pair 1F becomes 31. A pair that
    ''' starts past the end of the text leaves its byte at zero.
    ''' </summary>
    Public Shared Function ConvStringAsciiToMAC(ByVal xAscii As String) As Byte()
        xAscii = xAscii.Remove(xAscii.IndexOf("-"), 1)
        xAscii = xAscii.Remove(xAscii.IndexOf("-"), 1)
        xAscii = xAscii.Remove(xAscii.IndexOf("-"), 1)
        xAscii = xAscii.Remove(xAscii.IndexOf("-"), 1)
        xAscii = xAscii.Remove(xAscii.IndexOf("-"), 1)
        Dim xArray() As Byte
        Dim xPos As Integer
        xArray = New Byte(5) {}
        For i As Integer = 0 To 5
            xArray(i) = &H0
            xPos = i * 2
            If xPos < xAscii.Length Then
                xArray(i) = CType("&H" & xAscii.Substring(xPos, 2), Byte)
            End If
        Next
        Return xArray

    End Function

    ''' <summary>
    ''' Reads hex digits with no separators as four bytes, pair by pair, like ConvStringAsciiToMAC.
    ''' Pairs that start past the end of the text stay zero, so an empty string gives four zero
    ''' bytes.
    ''' </summary>
    Public Shared Function ConvStringAsciiToIPV4(ByVal xAscii As String) As Byte()
        Dim xArray() As Byte
        Dim xPos As Integer
        xArray = New Byte(3) {}
        For i As Integer = 0 To 3
            xArray(i) = &H0
            xPos = i * 2
            If xPos < xAscii.Length Then
                xArray(i) = CType("&H" & xAscii.Substring(xPos, 2), Byte)
            End If
        Next
        Return xArray
    End Function

    ''' <summary>
    ''' Splits dotted decimal text at its first three dots, and fewer than three dots returns four
    ''' zero bytes. Each part is converted implicitly from String to Byte. A part that is not a
    ''' whole number from 0 to 255 throws, and so does a last part that still holds a fourth dot.
    ''' </summary>
    Public Shared Function ConvIPV4StringToVal(ByVal xValue As String) As Byte()
        Dim xD1 As Integer = xValue.IndexOf(".")
        Dim xD2 As Integer = xValue.IndexOf(".", xD1 + 1)
        Dim xD3 As Integer = xValue.IndexOf(".", xD2 + 1)
        Dim xB() As Byte
        xB = New Byte(3) {}
        If xD1 < 0 Then
            Return xB
        End If
        ' IndexOf returns -1 when a later dot is missing, and -1 is never greater than the earlier
        ' index, so these checks catch each missing dot.
        If xD2 <= xD1 Then
            Return xB
        End If
        If xD3 <= xD2 Then
            Return xB
        End If
        xB(0) = xValue.Substring(0, xD1)
        xB(1) = xValue.Substring(xD1 + 1, xD2 - xD1 - 1)
        xB(2) = xValue.Substring(xD2 + 1, xD3 - xD2 - 1)
        ' The last part runs from the third dot to the end of the text.
        xB(3) = xValue.Substring(xD3 + 1)
        Return xB
    End Function
#End Region

#End Region
End Class
