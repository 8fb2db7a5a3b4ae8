Imports MELVANEX

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    ''' <summary>
    ''' Update local IP address on UI
    ''' </summary>
    ''' <param name="sIP">Inter-net Protocol</param>
    ''' <remarks></remarks>
    Private Sub UpdateLocalIP(ByVal sIP As String)
        If sIP = "" Or sIP = Nothing Then
            sIP = "0.0.0.0"
        End If
        lblLocalIP.Text = sIP
    End Sub
    ''' <summary>
    ''' Update register status of SIM on UI
    ''' </summary>
    ''' <param name="s">status code</param>
    ''' <remarks></remarks>
    Private Sub UpdateRegisterStatus(ByVal s As Byte)
        ' Codes above 5 are shown with the text at index 4. creg must therefore hold at least six
        ' entries, indexes 0 to 5. A Byte cannot be negative.
        If s > 5 Then
            s = 4
        End If
        lblRegStatus.Text = creg(s)
    End Sub
    ''' <summary>
    ''' Update Operator name of SIM on UI
    ''' </summary>
    ''' <param name="s">Operator name</param>
    ''' <remarks></remarks>
    Private Sub UpdateOperatorName(ByVal s As String)
        lblOperator.Text = s
    End Sub
    ''' <summary>
    ''' Update Network Mode on UI
    ''' </summary>
    ''' <param name="net_mode">Network mode</param>
    ''' <param name="net_sys_mode">Network system mode</param>
    ''' <remarks></remarks>
    Private Sub UpdateNetworkMode(ByVal net_mode As String, ByVal net_sys_mode As String)
        Dim s As String
        s = net_mode
        ' The system mode is added in brackets only when it is not empty. For example, "X" and "Y"
        ' show as "X (Y)".
        If net_sys_mode <> "" Then
            s = s & " (" & net_sys_mode & ")"
        End If
        lblNetworkMode.Text = s
    End Sub
    ''' <summary>
    ''' Event handler when user request refresh modem's status
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Dim ex As Exception

        ' The status timer stays off during the refresh and is turned back on once the reads and
        ' bindings are done.
        tmrStatus.Enabled = False
        tsStatus.Text = ""

        ' The first failed read throws, which skips the remaining reads. Its message is shown,
        ' and the form keeps the values it showed before.
        Try

            If mHwConfig.DoRegProg("ReadModem", mSystem.MAC_Address) = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            If mHwConfig.DoRegProg("ReadRemote", mSystem.MAC_Address) = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            If mHwConfig.DoRegProg("ReadSignal", mSystem.MAC_Address) = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            If mHwConfig.DoRegProg("ReadNetwork", mSystem.MAC_Address) = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            If mHwConfig.DoRegProg("ReadDataPort", mSystem.MAC_Address) = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

        Catch ex
            MessageBox.Show(ex.Message, mSystem.Model_Name)
            Exit Sub
        End Try

        Me.Enabled = False
        ' Update data object from target system
        mHwConfig.UpdateObjectData()

        RefreshAllBindingSource()
        GetFromNonBindingData()

        tsStatus.Text = "Reading Status Completed."
        tmrStatus.Enabled = True


        'if remote ip address is "" , set remote ip address is 0.0.0.0
        If mRemote.Remote_IP = "" Then
            txtRemIP.Text = "0.0.0.0"
        Else
            txtRemIP.Text = mRemote.Remote_IP
        End If
        ' Only status 13 is shown as connected. Every other value shows "Disconnected".
        If mLocal.Modem_Status = 13 Then
            txtConSt.Text = "Connected to Server"
        Else
            txtConSt.Text = "Disconnected"
        End If
        UpdateSimStatus(mDport.SIM_Status)
        UpdateSignal(mNetwork.Signal_Level)
        UpdateLocalIP(mDport.Local_IP)
        UpdateRegisterStatus(mNetwork.Reg_Status)
        UpdateOperatorName(mNetwork.Net_Operator)
        UpdateNetworkMode(mNetwork.Net_Mode, mNetwork.Net_System_Mode)
        Me.Enabled = True

    End Sub

    Private Sub MainForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' TopMost is cleared each time the form is activated, so the form does not stay above
        ' other windows.
        Me.TopMost = False
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    ''' <summary>
    ''' Enable Diagnostic mode 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Enable_diagnostic()
        Dim src() As Byte, dest() As Byte
        Dim s1 As String = "", s2 As String = "", ex As Exception

        'load command or data to src
        Try


            ' MAC address in differents format will caused different cmd string
            s2 = mSystem.MAC_Address
            ' The MAC address must contain exactly five dashes. Removing them turns
            ' "01-23-45-67-89-AB" into "0123456789AB". If a dash is missing, IndexOf returns -1
            ' and Remove throws.
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = "*" & s2 & "*"

            ' The 14-byte buffer holds "*", then 12 address characters, then "*". A longer address
            ' string makes GetBytes throw for lack of room. A shorter one leaves zero bytes before
            ' offset 14.
            src = New Byte(13) {}
            System.Text.Encoding.ASCII.GetBytes(s2, 0, s2.Length, src, 0)

            s1 = "#FFWRDI01" & ControlChars.Cr

            ' The buffer grows to 14 + command length bytes, and the command is written from index
            ' 14. With "#FFWRDI01" plus CR (10 bytes), the frame is 24 bytes.
            ReDim Preserve src(13 + s1.Length)
            System.Text.Encoding.ASCII.GetBytes(s1, 0, s1.Length, src, 14)

            If mHwConfig.CurrentChannel.SendMessage(src) = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            dest = mHwConfig.CurrentChannel.GetByteData()
            s1 = System.Text.Encoding.ASCII.GetString(dest)
            If s1.Contains("WRDI>OK") = False Then

                Throw New Exception("Enabling modem diagnostic fail")
            End If

            tsStatus.Text = "Modem is entering to diagnostic mode."
            ProgressBar.Value = 0
            ProgressBar.Visible = True
        Catch ex
            ' Every failure here, including the "fail" message thrown above, reaches the caller as
            ' mHwConfig.ErrMessage.
            Throw New Exception(mHwConfig.ErrMessage)
        End Try
    End Sub
    Private Sub Disable_diagnostic()
        Dim src() As Byte, dest() As Byte
        Dim s1 As String = "", s2 As String = "", ex As Exception

        'load command or data to src
        Try


            ' MAC address in differents format will caused different cmd string
            s2 = mSystem.MAC_Address
            ' The same five-dash rule and 14-byte address prefix apply as in Enable_diagnostic.
            ' Only the trailing "00" of the command differs.
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = "*" & s2 & "*"

            src = New Byte(13) {}
            System.Text.Encoding.ASCII.GetBytes(s2, 0, s2.Length, src, 0)

            s1 = "#FFWRDI00" & ControlChars.Cr

            ReDim Preserve src(13 + s1.Length)
            System.Text.Encoding.ASCII.GetBytes(s1, 0, s1.Length, src, 14)

            If mHwConfig.CurrentChannel.SendMessage(src) = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            dest = mHwConfig.CurrentChannel.GetByteData()
            s1 = System.Text.Encoding.ASCII.GetString(dest)
            If s1.Contains("WRDI>OK") = False Then

                Throw New Exception("Disable modem diagnostic fail")
            End If

            tsStatus.Text = "Modem is exiting from diagnostic mode."
            ProgressBar.Value = 0
            ProgressBar.Visible = True
        Catch ex
            Throw New Exception(mHwConfig.ErrMessage)
        End Try
    End Sub
    Private Sub btnDirEn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Enable_diagnostic()
    End Sub

    ''' <summary>
    ''' Event handler:  Scroll down the console automatically
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtResp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtResp.TextChanged
        ' The caret moves to the end of the text so the newest reply stays in view. This covers
        ' the string overload as well, which does not move the caret itself.
        Dim tb As TextBox = CType(sender, TextBox)
        tb.SelectionStart = tb.Text.Length
        tb.ScrollToCaret()
    End Sub
    ''' <summary>
    ''' Display the response from Modem to the screen
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <remarks></remarks>
    Private Sub UpdateModemResponse(ByVal dt() As Byte)
        Dim s As String
        If dt Is Nothing = False Then
            s = System.Text.Encoding.ASCII.GetString(dt)
            txtResp.Text = txtResp.Text + s
            ' SelectionStart is set again here, after the TextChanged handler has already run.
            txtResp.SelectionStart = txtResp.Text.Length
        End If
    End Sub
    ''' <summary>
    ''' Display the response from Modem to the screen
    ''' </summary>
    ''' <param name="s"></param>
    ''' <remarks></remarks>
    Private Sub UpdateModemResponse(ByVal s As String)
        txtResp.Text = txtResp.Text + s

    End Sub
    ''' <summary>
    ''' Pack the command/string to ASCII array of bytes 
    ''' </summary>
    ''' <param name="str"></param>
    ''' <remarks></remarks>
    Private Sub SendCommand(ByVal str As String)
        Dim src(255) As Byte

        ' Without an open LAN port, the command is dropped without any message.
        If mLanPort Is Nothing = False Then
            ' ReDim src(n) gives n + 1 bytes, so one zero byte follows the text. For example, "AT"
            ' plus CR is sent as 4 bytes.
            ReDim src(str.Length)
            System.Text.Encoding.ASCII.GetBytes(str, 0, str.Length, src, 0)
            mLanPort.ReceiveTimeout = 5
            If mLanPort.SendMessage(src, mLanPort.IPAddress) = False Then
                MessageBox.Show(mLanPort.ErrMessage, mSystem.Model_Name)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Send cmd to modem
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Dim s1 As String = ""

        s1 = txtCmd.Text
        If chkCR.Checked Then
            s1 = s1 + ControlChars.Cr
        End If

        Me.Enabled = False

        SendCommand(s1)

        Me.Enabled = True
    End Sub
    ''' <summary>
    ''' Pack command+param to Modem 
    ''' </summary>
    ''' <param name="sCmd"></param>
    ''' <param name="sPara"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function PackCommand(ByVal sCmd As String, ByVal sPara As String) As Byte()
        Dim dest() As Byte = Nothing
        Dim ex As Exception

        ' mSystem is reloaded from the binding source, so the address currently bound is used. The
        ' data source must be a bcSystemInfo.
        mSystem = BscSystemInfo.DataSource()

        'load parameters to data
        Try
            Dim src() As Byte = Nothing
            Dim s1 As String = "", s2 As String = ""

            ' MAC address in differents format will caused different cmd string
            s2 = mSystem.MAC_Address
            ' The framing is the same as in Enable_diagnostic: a 14-byte "*address*" prefix, then
            ' sCmd & sPara & CR from index 14.
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = s2.Remove(s2.IndexOf("-"), 1)
            s2 = "*" & s2 & "*"

            ReDim src(13)
            System.Text.Encoding.ASCII.GetBytes(s2, 0, s2.Length, src, 0)

            s1 = sCmd & sPara & ControlChars.Cr

            ReDim Preserve src(13 + s1.Length)
            System.Text.Encoding.ASCII.GetBytes(s1, 0, s1.Length, src, 14)

            dest = src


        Catch ex

            ' After this message, dest is still Nothing, so callers receive Nothing.
            MessageBox.Show(ex.Message, mSystem.Model_Name)

        End Try

        Return dest
    End Function

    Private Function EnableAdvancedMode() As Boolean
        Dim frame() As Byte = Nothing
        Dim dest() As Byte = Nothing

        frame = PackCommand("#FFWRDI", "01")

        If mHwConfig.CurrentChannel.SendMessage(frame) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Return False
        End If
        dest = mHwConfig.CurrentChannel.GetByteData
        If dest Is Nothing = True Then
            Return False
        End If
        ' A failed send or a reply that lacks "WRDI>OK" shows why and returns False, as a missing
        ' reply does, which leaves it to the caller to revert the checkbox.
        If System.Text.Encoding.ASCII.GetString(dest).Contains("WRDI>OK") = False Then
            MessageBox.Show("Cannot enable advanced mode.", mSystem.Model_Name)
            Return False
        End If
        Return True
    End Function

    Private Function DisableAdvancedMode() As Boolean
        Dim frame() As Byte = Nothing
        Dim dest() As Byte = Nothing

        frame = PackCommand("#FFWRDI", "00")

        If mHwConfig.CurrentChannel.SendMessage(frame) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Return False
        End If
        dest = mHwConfig.CurrentChannel.GetByteData
        If dest Is Nothing = True Then
            Return False
        End If
        If System.Text.Encoding.ASCII.GetString(dest).Contains("WRDI>OK") = False Then
            MessageBox.Show("Cannot disable advanced mode.", mSystem.Model_Name)
            Return False
        End If
        Return True
    End Function

    Private Function OpenConnection() As Boolean

        mLanPort = New bcChannelUDP
        Dim ip As String
        With mLanPort
            ' The target address comes from the four octet boxes, and the UDP port is fixed at
            ' 8889.
            ip = txtLocIP1.Text + "." + txtLocIP2.Text + "." + txtLocIP3.Text + "." + txtLocIP4.Text
            .IPAddress = ip
            .PortNo = 8889


            If .Connect = False Then
                MsgBox(.ErrMessage)
                Return False
            Else
                ' Stop followed by Start restarts the poll interval from zero.
                Me.udp_tmr.Stop()
                Me.udp_tmr.Start()
                Return True
            End If
        End With
    End Function

    Private Sub chkAdvanced_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAdvanced.CheckedChanged
        Dim chk As CheckBox

        chk = sender
        If chk.Checked = True Then
            grpModemCmd.Enabled = True
        Else
            grpModemCmd.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Click runs after Checked has already toggled, so Checked holds the requested state. Setting
    ''' Checked in code does not raise Click again, but it does raise CheckedChanged, which enables
    ''' or disables grpModemCmd.
    ''' </summary>
    Private Sub chkAdvanced_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAdvanced.Click
        Dim chk As CheckBox

        chk = sender
        If chk.Checked = False Then
            ' If the module does not confirm the mode, the box goes back to its previous state.
            If DisableAdvancedMode() = False Then
                chkAdvanced.Checked = True
                Exit Sub
            End If
            chkAdvanced.Checked = False
        Else
            If EnableAdvancedMode() = False Then
                chkAdvanced.Checked = False
                Exit Sub
            End If
            chkAdvanced.Checked = True
            ' The LAN connection is opened only after the modem accepts the advanced-mode command.
            ' "AT" is then sent over it.
            If OpenConnection() Then SendCommand("AT" + ControlChars.Cr) 'And Init modem
        End If

    End Sub

    Private Sub udp_tmr_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles udp_tmr.Tick
        Dim dt() As Byte
        ' The timer stops itself once no LAN port exists. It reads only when UdpCntRecv is
        ' nonzero, so an idle tick leaves the console unchanged.
        Dim tmr As Timer = sender
        If mLanPort Is Nothing = True Then
            tmr.Stop()
            Exit Sub
        End If
        If mLanPort.UdpCntRecv = 0 Then
            Exit Sub
        End If
        dt = mLanPort.GetByteData

        UpdateModemResponse(dt)


    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        txtResp.Text = ""
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
