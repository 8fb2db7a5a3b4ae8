' Sends modem commands to a device over the configuration's current channel and shows the replies.
' The RC34 property must be set first. Its setter and the Load handler reset the modem binding
' source, take the system and modem info objects from the binding sources, and copy the access
' point, user and password into text boxes that are not data-bound. Each button handler copies
' those boxes back and builds a packet: a 14-byte MAC header followed by a CR-terminated command.
' It sends the packet, requires an "OK" acknowledgment, then polls the UDP channel once a second.
' Each reply is logged through ShowMessage and drives three status icons, until an end message or
' a receive timeout.
Imports System.Text
Imports MELVANEX

Public Class frmModem
#Region "Member variable"
    Private mGarveFen As bpGarveFen
    Private mModelConfig As ModelConfig
    'Config Item
    Private WithEvents mHwConfig As RC34
    ''' <summary>
    ''' These objects come from the binding sources' DataSource rather than being created here; the
    ''' handlers re-read mSystem before use so they see whatever object is currently bound.
    ''' </summary>
    Private WithEvents mModem As bcModemInfo
    Private WithEvents mSystem As bcSystemInfo

#End Region

#Region "Function/Method"
    ''' <summary>
    ''' Only stores the two references, and returns True in every case.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As bpGarveFen, _
                  ByVal xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        Return True
    End Function

    ''' <summary>
    ''' The setter resets the modem binding source before reading its DataSource, so the text boxes
    ''' show the current item. When there is no channel, the setter disables the start button and
    ''' command list and does not enable them again.
    ''' </summary>
    Public Property RC34() As RC34
        Get
            Return Me.mHwConfig
        End Get
        Set(ByVal xHwConfig As RC34)
            Me.mHwConfig = xHwConfig

            'Refresh Binding Soucre
            Call RefreshAllBindingSource()
            Call GetFromNonBindingData()

            If mHwConfig.CurrentChannel Is Nothing Then
                btnStartCmd.Enabled = False
                cbxCommand.Enabled = False
            End If
        End Set
    End Property

    Private Sub RefreshAllBindingSource()
        Me.mHwConfig.MainDisp.BscModemInfo.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Access point, user and password are not bound to controls, so they are copied by hand;
    ''' assigning the Object-typed DataSource to the typed fields relies on implicit late-bound
    ''' conversion.
    ''' </summary>
    Private Sub GetFromNonBindingData()
        mSystem = Me.mHwConfig.MainDisp.BscSystemInfo.DataSource
        mModem = Me.mHwConfig.MainDisp.BscModemInfo.DataSource

        txtAccessPoint.Text = Me.mModem.Access_Point
        txtUser.Text = Me.mModem.User_Name
        txtPassword.Text = Me.mModem.Password
    End Sub

    ''' <summary>
    ''' Inverse of GetFromNonBindingData; assigning the edited object back as DataSource resets the
    ''' binding source onto it before any command is sent.
    ''' </summary>
    Private Sub SetToNonBindingData()
        Me.mModem.Access_Point = txtAccessPoint.Text
        Me.mModem.User_Name = txtUser.Text
        Me.mModem.Password = txtPassword.Text
        Me.mHwConfig.MainDisp.BscModemInfo.DataSource = Me.mModem
    End Sub

#End Region

#Region "Event Handle Form"

    ''' <summary>
    ''' Repeats the setter's loading steps, so RC34 must already be set when the form is shown;
    ''' otherwise RefreshAllBindingSource dereferences a null config. The status icons start blank.
    ''' </summary>
    Private Sub frmModem_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Call RefreshAllBindingSource()
        Call GetFromNonBindingData()
        '
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing

    End Sub

    Private Sub frmModem_Close(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormClosed

    End Sub

#End Region

#Region "Event Handle Button"

    ''' <summary>
    ''' Appends a timestamped line, moves the caret to the end and scrolls to it. Refresh forces a
    ''' repaint because the button handlers block the UI thread with Sleep calls, and the log would
    ''' otherwise not update until they return.
    ''' </summary>
    Private Sub ShowMessage(ByVal msg As String)
        txtCmdResp.Text &= Date.Now.ToLongTimeString
        txtCmdResp.Text &= ": " & msg & vbCrLf

        txtCmdResp.SelectionStart = Len(txtCmdResp.Text)
        txtCmdResp.ScrollToCaret()
        Me.Refresh()
    End Sub
    'START COMMAND BUTTON
    Private Sub btnStartCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartCmd.Click
        Dim SendBuf As Byte()
        Dim RecvBuf As Byte()
        Dim strCmd As String
        Dim strResp As String
        Dim strMac As String
        '
        txtCmdResp.Text = ""
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing

        Dim strSelCommand As String = ""
        strSelCommand = cbxCommand.Text
        '
        Me.mSystem = CType(Me.mHwConfig.MainDisp.BscSystemInfo.DataSource, bcSystemInfo)

        If strSelCommand = "" Then
            MessageBox.Show("Please select one command from the list.", mSystem.Model_Name)
            Return
        End If
        '
        strSelCommand = strSelCommand.ToLower
        ' The lowercased text is used only in this prompt; the command matching below reads
        ' cbxCommand.Text again, so the Contains strings must match the list entries' original
        ' case.
        If MessageBox.Show("Do you want to " & strSelCommand & "?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        '
        grpAccessPoint.Enabled = False
        btnStartCmd.Enabled = False
        cbxCommand.Enabled = False

        ' Copies the typed access point values into the modem info before the register write and
        ' the send.
        Call SetToNonBindingData()

        Me.mSystem = CType(Me.mHwConfig.MainDisp.BscSystemInfo.DataSource, bcSystemInfo)
        Try
'#FFWAPN
            If cbxCommand.Text.Contains("Set up modem") Then
                If mHwConfig.DoRegProg("WriteModem", Me.mSystem.MAC_Address) = False Then
                    Throw New Exception(mHwConfig.ErrMessage)
                End If

                'write access point
                strCmd = "#FFWAPN" & ControlChars.Cr

            ElseIf cbxCommand.Text.Contains("Register device") Then
                ' Every command ends with a carriage return, ControlChars.Cr.
                strCmd = "#FFREGT" & ControlChars.Cr
            ElseIf cbxCommand.Text.Contains("Synchronise current time") Then
                strCmd = "#FFRTIM" & ControlChars.Cr
            ElseIf cbxCommand.Text.Contains("Download config file from server") Then
                strCmd = "#FFDCFG" & ControlChars.Cr
            ElseIf cbxCommand.Text.Contains("Upload config file to server") Then
                strCmd = "#FFUCFG" & ControlChars.Cr
            ElseIf cbxCommand.Text.Contains("Upload log file to server") Then
                strCmd = "#FFULOG" & ControlChars.Cr
            ElseIf cbxCommand.Text.Contains("Download firmware file from server") Then
                strCmd = "#FFDFIR" & ControlChars.Cr
            Else
                strCmd = ""

            End If

            ' The five dashes are removed one at a time, e.g. AA-BB-CC-DD-EE-FF becomes
            ' AABBCCDDEEFF and then *AABBCCDDEEFF*, exactly the 14 bytes of SendBuf(13). With
            ' fewer than five dashes, IndexOf returns -1 and Remove throws. A longer result does
            ' not fit the buffer in GetBytes. Both cases end in the Catch message box.
            strMac = Me.mSystem.MAC_Address
            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = "*" & strMac & "*"
            ReDim SendBuf(13)
            Encoding.ASCII.GetBytes(strMac, 0, strMac.Length, SendBuf, 0)

            ' An upper bound of 13 + length gives 14 + length bytes, with the command starting at
            ' offset 14 right after the header. "#FFREGT" plus CR is 8 characters, so the buffer
            ' is 22 bytes. An unmatched command leaves strCmd empty, and only the header is sent.
            ReDim Preserve SendBuf(12 + strCmd.Length + 1)
            Encoding.ASCII.GetBytes(strCmd, 0, strCmd.Length, SendBuf, 14)
            '
            Dim xChannUdp As bcChannelUDP = CType(Me.mHwConfig.CurrentChannel, bcChannelUDP)
            xChannUdp.ReceiveTimeout = 15
            If xChannUdp.SendMessage(SendBuf) = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            ' After a 500 ms pause the first reply must contain OK; any other text is reported as
            ' a busy modem and nothing more is read.
            Threading.Thread.Sleep(500)
            RecvBuf = xChannUdp.GetByteData()
            strResp = Encoding.ASCII.GetString(RecvBuf)
            If strResp.Contains("OK") = False Then
                Throw New Exception("Modem is busy. Please try again.")
            Else
                picStGPRS.Image = My.Resources.Arrow
                ShowMessage("START COMMAND" + vbCrLf)
            End If

            ' Polls once a second until ChkRecvTmo reports true. Whenever data is waiting,
            ' ReceiveTimeout is set back to 15 and every queued reply is drained, so a steady
            ' stream of replies keeps the loop running.
            While True
                Threading.Thread.Sleep(1000)
                If xChannUdp.ChkRecvTmo = True Then
                    Exit While
                Else
                    If xChannUdp.UdpCntRecv > 0 Then
                        ' Ok, wait abit
                        xChannUdp.ReceiveTimeout = 15

                        While xChannUdp.UdpCntRecv > 0
                            RecvBuf = xChannUdp.GetByteData()

                            strResp = Encoding.ASCII.GetString(RecvBuf)
                            ShowMessage(strResp)

                            ' The first matching text wins. END OF and WAIT FOR CONNECTION end the
                            ' command, and Exit Sub still runs the Finally block. The other texts
                            ' only move the icons from picStGPRS to picStServ to picStUp, with
                            ' Arrow marking the stage in progress, OK a finished stage and _Error
                            ' a failed one.
                            If strResp.Contains("END OF ") = True Then
                                xChannUdp.ReceiveTimeout = 0
                                MessageBox.Show("Complete", mSystem.Model_Name)
                                Exit Sub
                            ElseIf strResp.Contains("WAIT FOR CONNECTION") = True Then
                                xChannUdp.ReceiveTimeout = 0
                                MessageBox.Show("Try it again later.", mSystem.Model_Name)
                                Exit Sub
                            ElseIf strResp.Contains("ERROR NO SIMCARD") = True Then
                                picStGPRS.Image = My.Resources._Error
                            ElseIf strResp.Contains("ERROR NO NETWORK") = True Then
                                picStGPRS.Image = My.Resources._Error
                            ElseIf strResp.Contains("ERROR CONNECT NETWORK") = True Then
                                picStGPRS.Image = My.Resources._Error
                            ElseIf strResp.Contains("CONNECT NETWORK OK") = True Then
                                picStGPRS.Image = My.Resources.OK
                                picStServ.Image = My.Resources.Arrow
                            ElseIf strResp.Contains("CONNECT SERVER OK") = True Then
                                picStServ.Image = My.Resources.OK
                                picStUp.Image = My.Resources.Arrow
                            ElseIf strResp.Contains("ERROR GET REMOTE IP") = True Then
                                picStServ.Image = My.Resources._Error
                            ElseIf strResp.Contains("RESPONSE TIME OUT") = True Then
                                picStUp.Image = My.Resources._Error
                            End If

                        End While
                    End If

                End If

            End While
            ' Reached only when the receive timeout expires without an END OF or WAIT FOR
            ' CONNECTION reply.
            MessageBox.Show("Time out", mSystem.Model_Name)
        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        Finally
            ' Runs on every exit, including Exit Sub and exceptions, so the controls disabled
            ' before sending are enabled again.
            grpAccessPoint.Enabled = True
            cbxCommand.Enabled = True
            btnStartCmd.Enabled = True
        End Try
    End Sub
    'SETUP COMMAND BUTTON
    Private Sub btnSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetup.Click
        ' Runs the full sequence whatever command is selected: the WriteModem register step, a
        ' #FFSVCR save, then #FFWAPN with the same polling as the start button.
        Dim SendBuf As Byte()
        Dim RecvBuf As Byte()
        Dim strCmd As String
        Dim strResp As String
        Dim strMac As String
        '
        '
        txtCmdResp.Text = ""
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing
        '
        Me.mSystem = CType(Me.mHwConfig.MainDisp.BscSystemInfo.DataSource, bcSystemInfo)
        If MessageBox.Show("Do you want to setup modem?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        '
        grpAccessPoint.Enabled = False
        btnStartCmd.Enabled = False
        cbxCommand.Enabled = False
        '
        Call SetToNonBindingData()
        '
        Me.mHwConfig.UpdateRegData()
        '
        Try
            ' write mac address
            If Me.mHwConfig.DoRegProg("WriteModem", Me.mSystem.MAC_Address) = False Then
                Throw New Exception(Me.mHwConfig.ErrMessage)
            End If
            strMac = Me.mSystem.MAC_Address

            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = "*" & strMac & "*"
            ReDim SendBuf(13)
            Encoding.ASCII.GetBytes(strMac, 0, strMac.Length, SendBuf, 0)

            'svcr
            strCmd = "#FFSVCR" & ControlChars.Cr

            ReDim Preserve SendBuf(12 + strCmd.Length + 1)
            Encoding.ASCII.GetBytes(strCmd, 0, strCmd.Length, SendBuf, 14)
            ' #FFSVCR goes through the channel without the UDP cast, and its reply is read
            ' immediately with no pause; only a reply containing SVCR>OK lets the access point
            ' write go ahead.
            If Me.mHwConfig.CurrentChannel.SendMessage(SendBuf) = False Then
                Throw New Exception(Me.mHwConfig.CurrentChannel.ErrMessage)
            End If
            RecvBuf = Me.mHwConfig.CurrentChannel.GetByteData()
            strResp = Encoding.ASCII.GetString(RecvBuf)
            If strResp.Contains("SVCR>OK") = False Then
                Throw New Exception("Save config fail")
            End If
            'write access point


            '#FFWAPN
            strCmd = "#FFWAPN" & ControlChars.Cr

            strMac = Me.mSystem.MAC_Address

            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = strMac.Remove(strMac.IndexOf("-"), 1)
            strMac = "*" & strMac & "*"
            ' ReDim without Preserve discards the previous packet, so the MAC header is written
            ' again before the #FFWAPN command at offset 14.
            ReDim SendBuf(13)
            Encoding.ASCII.GetBytes(strMac, 0, strMac.Length, SendBuf, 0)

            ReDim Preserve SendBuf(12 + strCmd.Length + 1)
            Encoding.ASCII.GetBytes(strCmd, 0, strCmd.Length, SendBuf, 14)

            Dim xChannUdp As bcChannelUDP = CType(Me.mHwConfig.CurrentChannel, bcChannelUDP)
            xChannUdp.ReceiveTimeout = 15
            If xChannUdp.SendMessage(SendBuf) = False Then
                Throw New Exception(Me.mHwConfig.ErrMessage)
            End If
            Threading.Thread.Sleep(500)

            RecvBuf = xChannUdp.GetByteData()
            strResp = Encoding.ASCII.GetString(RecvBuf)
            If strResp.Contains("OK") = False Then
                Throw New Exception("Modem is busy. Please try again.")
            Else
                picStGPRS.Image = My.Resources.Arrow
                ShowMessage("START COMMAND" & vbCrLf)
            End If


            While True
                Threading.Thread.Sleep(1000)
                If xChannUdp.ChkRecvTmo = True Then
                    Exit While
                Else
                    If xChannUdp.UdpCntRecv > 0 Then
                        ' After data arrives the timeout is re-armed to 20 here, instead of 15 as
                        ' in the start command.
                        xChannUdp.ReceiveTimeout = 20
                        While xChannUdp.UdpCntRecv > 0
                            RecvBuf = xChannUdp.GetByteData()

                            strResp = Encoding.ASCII.GetString(RecvBuf)
                            ShowMessage(strResp)

                            ' These replies track modem power, SIM detection and APN setting
                            ' across the three icons. ERROR NO SIMCARD marks the first icon OK and
                            ' the second failed, unlike the start command, where it marks the
                            ' first icon failed.
                            If strResp.Contains("END OF ") = True Then
                                xChannUdp.ReceiveTimeout = 0
                                MessageBox.Show("Complete", mSystem.Model_Name)
                                Exit Sub
                            ElseIf strResp.Contains("ERROR MODEM FAIL") = True Then
                                picStGPRS.Image = My.Resources._Error
                                picStServ.Image = Nothing
                            ElseIf strResp.Contains("ERROR NO SIMCARD") = True Then
                                picStGPRS.Image = My.Resources.OK
                                picStServ.Image = My.Resources._Error
                            ElseIf strResp.Contains("TURN ON MODEM") = True Then
                                picStGPRS.Image = My.Resources.OK
                                picStServ.Image = My.Resources.Arrow
                            ElseIf strResp.Contains("DETECT SIMCARD OK") = True Then
                                picStGPRS.Image = My.Resources.OK
                                picStServ.Image = My.Resources.OK
                                picStUp.Image = My.Resources.Arrow
                            ElseIf strResp.Contains("SETTING APN OK") = True Then
                                picStGPRS.Image = My.Resources.OK
                                picStServ.Image = My.Resources.OK
                                picStUp.Image = My.Resources.OK
                            End If
                        End While
                    End If
                End If
            End While
            ' Shown when the timeout expires before an END OF reply; this sequence has no WAIT FOR
            ' CONNECTION exit.
            MessageBox.Show("Time out", mSystem.Model_Name)
        Catch ex As Exception
            ' Failures from the register write, MAC parsing, the channel cast, sending and the
            ' save check all end here as a single message box.
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        Finally
            grpAccessPoint.Enabled = True
            cbxCommand.Enabled = True
            btnStartCmd.Enabled = True
        End Try
    End Sub

#End Region

End Class
