' Hosts a configuration form for RC33 and RC34 devices, binding each settings page of an RC34
' config object to its own BindingSource and mirroring the remaining values into controls by hand.
' Assigning the RC34 property wraps the first row of each page DataTable in a bc wrapper,
' refreshes the bindings, then has every wrapper fill its unbound controls through the
' GetDataSource event handlers. Writing goes the other way: SetToNonBindingData has each wrapper
' pull control values through its SetDataSource handler and then rebinds it. The RC34 setter also
' picks the window title, visible controls, tabs and enabled commands from the model name and
' whether a channel is open.
Imports MELVANEX

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        ' The protocol object is created before InitializeComponent, so it already exists while
        ' the designer builds the controls.
        mProtocol = New ZaldedorProtocol()
        ' The InitializeComponent() call is required for Windows Forms designer support.
        Me.InitializeComponent()
    End Sub
#Region "Public Method"
    ''' <summary>
    ''' Only stores the references for later use; it validates nothing and always returns True.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As bpGarveFen, ByVal xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        Return True
    End Function
    ''' <summary>
    ''' Assigning a config rebinds every page and reconfigures the form, so set it after InitData
    ''' and after the form's controls exist.
    ''' </summary>
    Public Property RC34() As RC34
        Get
            Return mHwConfig
        End Get
        Set(ByVal value As RC34)
            mHwConfig = value
            If mHwConfig Is Nothing Then
                ' With no config, each source is bound to the wrapper Type instead of an instance,
                ' so bound controls keep their schema but show no item.
                BscSystemInfo.DataSource = GetType(bcSystemInfo)
                BscLocalInfo.DataSource = GetType(bcLocalInfo)
                BscRemoteInfo.DataSource = GetType(bcRemoteInfo)
                BscNetworkInfo.DataSource = GetType(bcNetworkInfo)
                BscSerialInfo.DataSource = GetType(bcSerialInfo)
                BscModemInfo.DataSource = GetType(bcModemInfo)
                BscScriptInfo.DataSource = GetType(bcScriptInfo)
                BscGroupInfo.DataSource = GetType(bcGroupInfo)
                BscDatabaseInfo.DataSource = GetType(bcDatabaseInfo)
                BscDataportInfo.DataSource = GetType(bcDataportInfo)
            Else

                ' Each page DataTable must hold at least one row, since only row 0 is wrapped and
                ' Rows(0) throws on an empty table.
                BscSystemInfo.DataSource = New bcSystemInfo(mHwConfig.GetPageDT("SystemInfo").Rows(0))
                BscLocalInfo.DataSource = New bcLocalInfo(mHwConfig.GetPageDT("Local_Info").Rows(0))
                BscRemoteInfo.DataSource = New bcRemoteInfo(mHwConfig.GetPageDT("Remote_Info").Rows(0))
                BscNetworkInfo.DataSource = New bcNetworkInfo(mHwConfig.GetPageDT("Network_Info").Rows(0))
                BscSerialInfo.DataSource = New bcSerialInfo(mHwConfig.GetPageDT("Serial_Info").Rows(0))
                BscModemInfo.DataSource = New bcModemInfo(mHwConfig.GetPageDT("Modem_Info").Rows(0))
                BscScriptInfo.DataSource = New bcScriptInfo(mHwConfig.GetPageDT("Script_Info").Rows(0))
                BscGroupInfo.DataSource = New bcGroupInfo(mHwConfig.GetPageDT("Group_Info").Rows(0))
                BscDatabaseInfo.DataSource = New bcDatabaseInfo(mHwConfig.GetPageDT("Database_Info").Rows(0))
                BscDataportInfo.DataSource = New bcDataportInfo(mHwConfig.GetPageDT("Dataport_Info").Rows(0))

                ' The refresh makes bound controls reread the new items, then
                ' GetFromNonBindingData fills the controls that are not bound; this call also sets
                ' mSystem, which the model check below reads.
                RefreshAllBindingSource()
                GetFromNonBindingData()
            End If

            ' A model name other than RC33 or RC34 keeps the current title and control visibility.
            If mSystem.Model_Name = "RC33" Then
                Me.Text = "RC33 Utility"
                mnModem.Visible = False
                ToolToolStripMenuItem.Visible = False
                cbxSocket.Visible = True
                txtSockType.Visible = False
            ElseIf mSystem.Model_Name = "RC34" Then
                Me.Text = "RC34 Utility"
                mnModem.Visible = True
                cbxSocket.Visible = False
                txtSockType.Visible = True
                lbLocPort.Visible = False
                nudLocPort.Visible = False

            End If
            ' These removals and settings apply to every model, and they run again on each
            ' assignment.
            txtDevice1.Visible = True
            lbDevice.Visible = False
            tabMain.Controls.Remove(tbNetwork)
            tabMain.Controls.Remove(tbMonitor)
            tsStatus.Text = ""
            ' With no open channel, every device command (read, write, reboot, RTC) is disabled in
            ' both the toolbar and the menu.
            If mHwConfig.CurrentChannel Is Nothing Then
                tabMain.Controls.Remove(tbMonitor)
                tsBtnRead.Enabled = False
                tsBtnWrite.Enabled = False
                tsBtnReboot.Enabled = False
                tsBtnRTC.Enabled = False
                mnRead.Enabled = False
                mnWrite.Enabled = False
                mnReboot.Enabled = False
                mnRTC.Enabled = False
            Else
                ' The calibration tab stays only when the calibration file sits in the process's
                ' current directory, not necessarily the program folder.
                If Not IO.File.Exists(My.Computer.FileSystem.CurrentDirectory _
                                                & "\calibration_wisco_ai2695742.bin") Then
                    tabMain.Controls.Remove(CalibrateTab)
                End If

            End If
        End Set
    End Property
#End Region

#Region "Private Method"
    ''' <summary>
    ''' The explorer's Set default and Load data from file replace the config's data; the form
    ''' shows the new values as after its own Read.
    ''' </summary>
    Private Sub mHwConfig_AfterSetRegisterData() Handles mHwConfig.AfterSetRegisterData
        ' Same two steps as after assigning a config: rebind, then refill the unbound controls.
        RefreshAllBindingSource()
        GetFromNonBindingData()
    End Sub

    ''' <summary>
    ''' ResetCurrentItem makes each BindingSource reread its current item's properties, so bound
    ''' controls show values changed behind their back.
    ''' </summary>
    Private Sub RefreshAllBindingSource()
        BscSystemInfo.ResetCurrentItem()
        BscLocalInfo.ResetCurrentItem()
        BscRemoteInfo.ResetCurrentItem()
        BscNetworkInfo.ResetCurrentItem()
        BscSerialInfo.ResetCurrentItem()
        BscModemInfo.ResetCurrentItem()
        BscScriptInfo.ResetCurrentItem()
        BscGroupInfo.ResetCurrentItem()
        BscDatabaseInfo.ResetCurrentItem()
        BscDataportInfo.ResetCurrentItem()
    End Sub
    ''' <summary>
    ''' Re-reads each wrapper from its BindingSource, so these fields always point to the objects
    ''' that are currently bound; the matching *_GetDataSource handlers below are what copy values
    ''' into controls.
    ''' </summary>
    Private Sub GetFromNonBindingData()
        mSystem = CType(BscSystemInfo.DataSource, bcSystemInfo)
        mSystem.GetDataSource()
        mLocal = CType(BscLocalInfo.DataSource, bcLocalInfo)
        mLocal.GetDataSource()
        mRemote = CType(BscRemoteInfo.DataSource, bcRemoteInfo)
        mRemote.GetDataSource()
        mNetwork = CType(BscNetworkInfo.DataSource, bcNetworkInfo)
        mNetwork.GetDataSource()
        mSerial = CType(BscSerialInfo.DataSource, bcSerialInfo)
        mSerial.GetDataSource()
        mModem = CType(BscModemInfo.DataSource, bcModemInfo)
        mModem.GetDataSource()
        mScript = CType(BscScriptInfo.DataSource, bcScriptInfo)
        mScript.GetDataSource()
        mGroup = CType(BscGroupInfo.DataSource, bcGroupInfo)
        mGroup.GetDataSource()
        mDbase = CType(BscDatabaseInfo.DataSource, bcDatabaseInfo)
        mDbase.GetDataSource()
        mDport = CType(BscDataportInfo.DataSource, bcDataportInfo)
        mDport.GetDataSource()
        ' txtDataPort is filled from Remote_Port2 by RemoteInfo_GetDataSource, so a remote data
        ' port of 0 shows as disconnected.
        If txtDataPort.Text = "0" Then
            lbDatSt.Text = "Status: Disconnect"
        Else
            lbDatSt.Text = "Status: Connect"
        End If

    End Sub
    ''' <summary>
    ''' Inverse of GetFromNonBindingData: each wrapper takes the control values through its
    ''' SetDataSource handler and is then reassigned so its bindings are rebuilt; system info is not
    ''' written back.
    ''' </summary>
    Private Sub SetToNonBindingData()
        mLocal.SetDataSource()
        BscLocalInfo.DataSource = mLocal
        mRemote.SetDataSource()
        BscRemoteInfo.DataSource = mRemote
        mNetwork.SetDataSource()
        BscNetworkInfo.DataSource = mNetwork
        mSerial.SetDataSource()
        BscSerialInfo.DataSource = mSerial
        mModem.SetDataSource()
        BscModemInfo.DataSource = mModem
        mScript.SetDataSource()
        BscScriptInfo.DataSource = mScript
        mGroup.SetDataSource()
        BscGroupInfo.DataSource = mGroup
        mDbase.SetDataSource()
        BscDatabaseInfo.DataSource = mDbase
        mDport.SetDataSource()
        BscDataportInfo.DataSource = mDport
    End Sub
#End Region

#Region "Object"

    ''' <summary>
    ''' Six fixed status texts at positions 0 to 5; any index used to look them up has to stay in
    ''' that range.
    ''' </summary>
    Private creg() As String = New String() {"not registered, ME is not currently searching a new operator", _
                                             "registered, home network", _
                                             "not registered, but ME is currently searching a new operator", _
                                             "registration denied", _
                                             "unknown", _
                                             "registered, roaming"}
#End Region

#Region "Event"
    Private Sub SystemInfo_GetDataSource() Handles mSystem.SystemInfo_GetDataSource
        ' MAC address and serial number each go to both a monitor box and a write box.
        txtMonMac.Text = mSystem.MAC_Address
        txtWrMacAddr.Text = mSystem.MAC_Address
        txtWrSerial.Text = mSystem.Serial_Number
        txtVersion.Text = mSystem.FW_Version
        txtSerial.Text = mSystem.Serial_Number
    End Sub

    Private Sub DataportInfo_SetDataSource() Handles mDport.DataportInfo_SetDataSource
        ' The idle count is taken from GetDataIdle rather than from a bound control.
        mDport.Idle_Cnt = GetDataIdle()

    End Sub

    Private Sub DataportInfo_GetDataSource() Handles mDport.DataportInfo_GetDataSource
        ' CByte throws an OverflowException if SIM_Status is outside 0 to 255.
        Call UpdateSimStatus(CByte(mDport.SIM_Status))
        Call UpdateDataIdle(mDport.Idle_Cnt)
        Call UpdateLocalIP(mDport.Local_IP)

    End Sub
    Private Sub LocalInfo_SetDataSource() Handles mLocal.LocalInfo_SetDataSource
        ' Ctrl_DHCP is inverted against the checkbox: a checked fixed-IP box stores 0, unchecked
        ' stores 1.
        If (chkFixIp.Checked = True) Then
            mLocal.Ctrl_DHCP = 0
        Else
            mLocal.Ctrl_DHCP = 1
        End If

        ' Each address is rebuilt from four text boxes joined by dots without checking the parts,
        ' so an empty box gives a string like "192..1.10".
        mLocal.Local_IP = txtLocIP1.Text + "." + txtLocIP2.Text + "." + txtLocIP3.Text + "." + txtLocIP4.Text
        mLocal.Netmask = txtNetMask1.Text + "." + txtNetMask2.Text + "." + txtNetMask3.Text + "." + txtNetMask4.Text
        mLocal.Gateway = txtGW1.Text + "." + txtGW2.Text + "." + txtGW3.Text + "." + txtGW4.Text
        If (chkFixDns.Checked = True) Then
            ' Unlike Ctrl_DHCP, Ctrl_DNS is stored directly: checked fixed DNS stores 1.
            mLocal.Ctrl_DNS = 1
        Else
            mLocal.Ctrl_DNS = 0
        End If
        mLocal.Primary_DNS = txtPriDns1.Text + "." + txtPriDns2.Text + "." + txtPriDns3.Text + "." + txtPriDns4.Text
        mLocal.Secondary_DNS = txtSecDns1.Text + "." + txtSecDns2.Text + "." + txtSecDns3.Text + "." + txtSecDns4.Text
        ' Convert.ToUInt16 throws an OverflowException if the port control holds a value outside 0
        ' to 65535.
        mLocal.Local_Port = Convert.ToUInt16(nudLocPort.Value)
    End Sub

    Private Sub LocalInfo_GetDataSource() Handles mLocal.LocalInfo_GetDataSource
        txtMonIP.Text = mLocal.Mon_Local_IP
        txtMonNetMask.Text = mLocal.Mon_Netmask
        txtMonGW.Text = mLocal.Mon_Gateway
        txtMonDns1.Text = mLocal.Mon_Pri_DNS
        txtMonDns2.Text = mLocal.Mon_Sec_DNS
        ' Mirrors the write side: Ctrl_DHCP 0 means a fixed IP, so the box is checked.
        If (mLocal.Ctrl_DHCP = 0) Then
            chkFixIp.Checked = True

        Else
            chkFixIp.Checked = False
        End If
        Dim mytxt As String = ""
        Dim erase_len As Integer = 0
        mytxt = mLocal.Local_IP
        ' The string needs at least three dots; with fewer, IndexOf returns -1 and Remove throws
        ' an ArgumentOutOfRangeException.
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtLocIP1.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtLocIP2.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtLocIP3.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        ' Whatever follows the third dot goes into the last box unchanged, so any extra dots end
        ' up there as well.
        txtLocIP4.Text = mytxt

        ' The netmask, gateway and both DNS servers below use the same four-way split.
        mytxt = mLocal.Netmask
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtNetMask1.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtNetMask2.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtNetMask3.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        txtNetMask4.Text = mytxt

        mytxt = mLocal.Gateway
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtGW1.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtGW2.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtGW3.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        txtGW4.Text = mytxt

        mytxt = mLocal.Primary_DNS
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtPriDns1.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtPriDns2.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtPriDns3.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        txtPriDns4.Text = mytxt

        mytxt = mLocal.Secondary_DNS
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtSecDns1.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtSecDns2.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        erase_len = (mytxt.Length - mytxt.IndexOf("."))
        txtSecDns3.Text = mytxt.Remove(mytxt.IndexOf("."), erase_len)
        mytxt = mytxt.Remove(0, mytxt.IndexOf(".") + 1)
        txtSecDns4.Text = mytxt
        If (mLocal.Ctrl_DNS = 0) Then
            chkFixDns.Checked = False

        Else
            chkFixDns.Checked = True
        End If
        nudLocPort.Value = mLocal.Local_Port
        ' Only Modem_Status 13 counts as connected; any other value shows as disconnected.
        If mLocal.Modem_Status = 13 Then
            txtConSt.Text = "Connected to Server"
        Else
            txtConSt.Text = "Disconnected"
        End If

    End Sub
    Private Sub SerialInfo_SetDataSource() Handles mSerial.SerialInfo_SetDataSource
        ' An index outside the list, including -1 for no selection, falls back to fixed defaults:
        ' baud 5, data bit 1, and 0 for stop bit, parity, flow and serial type, the same defaults
        ' used when loading.
        If (cmbBaudRate.SelectedIndex >= 0 AndAlso cmbBaudRate.SelectedIndex <= 5) Then
            mSerial.Baud_Rate = cmbBaudRate.SelectedIndex

        Else
            mSerial.Baud_Rate = 5
        End If
        If (cmbDataBit.SelectedIndex >= 0 AndAlso cmbDataBit.SelectedIndex <= 1) Then
            mSerial.Data_Bit = cmbDataBit.SelectedIndex

        Else
            mSerial.Data_Bit = 1
        End If
        If (cmbStopBit.SelectedIndex >= 0 AndAlso cmbStopBit.SelectedIndex <= 1) Then
            mSerial.Stop_Bit = cmbStopBit.SelectedIndex
        Else
            mSerial.Stop_Bit = 0
        End If
        If (cmbParity.SelectedIndex >= 0 AndAlso cmbParity.SelectedIndex <= 2) Then
            mSerial.Parity = cmbParity.SelectedIndex
        Else
            mSerial.Parity = 0
        End If
        If (cmbFlow.SelectedIndex >= 0 AndAlso cmbFlow.SelectedIndex <= 2) Then
            mSerial.Flow_Ctrl = cmbFlow.SelectedIndex
        Else
            mSerial.Flow_Ctrl = 0
        End If
        If (cmbSIf.SelectedIndex >= 0 AndAlso cmbSIf.SelectedIndex <= 1) Then
            mSerial.Serial_Type = cmbSIf.SelectedIndex
        Else
            mSerial.Serial_Type = 0
        End If
        ' An unchecked box stores 0, which the load side reads as off; a checked value below 10
        ' would load back as off.
        If (chkTmr.Checked = False) Then
            mSerial.Force_Transmit = 0

        Else
            mSerial.Force_Transmit = Convert.ToUInt16(nudForc.Value)
        End If
        If (chkPacket.Checked = False) Then
            mSerial.Max_Pack = 0
        Else
            mSerial.Max_Pack = Convert.ToUInt16(nudPakLen.Value)
        End If
        If (chkDelimit.Checked = False) Then
            mSerial.Delimiter_Ctrl = 0

        Else
            ' Delimiter_Ctrl 1 means only the first delimiter, 2 means both delimiters.
            If (radDlm1.Checked = True) Then
                mSerial.Delimiter_Ctrl = 1
            Else
                mSerial.Delimiter_Ctrl = 2
            End If
        End If
        ' Both delimiter bytes are written even when delimiting is switched off.
        mSerial.Delimiter1 = Convert.ToInt16(nudDlmHex1.Value)
        mSerial.Delimiter2 = Convert.ToInt16(nudDlmHex2.Value)
        If (chkStrip1.Checked = False) Then
            mSerial.Strip_Delimiter1 = 0
        Else
            mSerial.Strip_Delimiter1 = 1
        End If
        If (chkStrip2.Checked = False) Then
            mSerial.Strip_Delimiter2 = 0
        Else
            mSerial.Strip_Delimiter2 = 1
        End If
        If (chkCharTmo.Checked = False) Then
            mSerial.Char_Timeout = 0
        Else
            mSerial.Char_Timeout = 1
        End If

    End Sub

    Private Sub SerialInfo_GetDataSource() Handles mSerial.SerialInfo_GetDataSource
        ' Stored codes outside each list's range load as that list's default index rather than
        ' throwing.
        If (mSerial.Baud_Rate >= 0 AndAlso mSerial.Baud_Rate <= 5) Then
            cmbBaudRate.SelectedIndex = mSerial.Baud_Rate
        Else
            cmbBaudRate.SelectedIndex = 5
        End If
        If (mSerial.Data_Bit >= 0 AndAlso mSerial.Data_Bit <= 1) Then
            cmbDataBit.SelectedIndex = mSerial.Data_Bit
        Else
            cmbDataBit.SelectedIndex = 1
        End If
        If (mSerial.Stop_Bit >= 0 AndAlso mSerial.Stop_Bit <= 1) Then
            cmbStopBit.SelectedIndex = mSerial.Stop_Bit
        Else
            cmbStopBit.SelectedIndex = 0
        End If
        If (mSerial.Parity >= 0 AndAlso mSerial.Parity <= 2) Then
            cmbParity.SelectedIndex = mSerial.Parity
        Else
            cmbParity.SelectedIndex = 0
        End If
        If (mSerial.Flow_Ctrl >= 0 AndAlso mSerial.Flow_Ctrl <= 2) Then
            cmbFlow.SelectedIndex = mSerial.Flow_Ctrl
        Else
            cmbFlow.SelectedIndex = 0
        End If
        If (mSerial.Serial_Type >= 0 AndAlso mSerial.Serial_Type <= 1) Then
            cmbSIf.SelectedIndex = mSerial.Serial_Type
        Else
            cmbSIf.SelectedIndex = 0
        End If
        ' Values under 10 count as disabled: the box is cleared and the spinner shows 10; for
        ' example, 5 loads as off and is written back as 0.
        If (mSerial.Force_Transmit < 10) Then
            chkTmr.Checked = False
            nudForc.Value = 10
        Else
            chkTmr.Checked = True
            nudForc.Value = mSerial.Force_Transmit
        End If
        ' Clamping changes the wrapper itself, so a stored 2000 becomes 1024 here and is written
        ' back as 1024 on the next save.
        If (mSerial.Max_Pack > 1024) Then
            mSerial.Max_Pack = 1024
        End If
        ' 0 means no packet limit; the spinner shows 1 only so it holds a legal value.
        If (mSerial.Max_Pack = 0) Then
            chkPacket.Checked = False
            nudPakLen.Value = 1
        Else
            chkPacket.Checked = True
            nudPakLen.Value = mSerial.Max_Pack
        End If
        If (mSerial.Delimiter_Ctrl = 0) Then
            chkDelimit.Checked = False
            radDlm1.Checked = True
        Else
            chkDelimit.Checked = True
            ' Any nonzero code other than 1 selects the two-delimiter option.
            If (mSerial.Delimiter_Ctrl = 1) Then
                radDlm1.Checked = True
            Else
                radDlm12.Checked = True
            End If
        End If
        nudDlmHex1.Value = mSerial.Delimiter1

        nudDlmHex2.Value = mSerial.Delimiter2
        If (mSerial.Strip_Delimiter1 = 0) Then
            chkStrip1.Checked = False
        Else
            chkStrip1.Checked = True
        End If
        If (mSerial.Strip_Delimiter2 = 0) Then
            chkStrip2.Checked = False
        Else
            chkStrip2.Checked = True
        End If

        If (mSerial.Char_Timeout = 0) Then
            chkCharTmo.Checked = False
        Else
            chkCharTmo.Checked = True
        End If

    End Sub

    Private Sub RemoteInfo_SetDataSource() Handles mRemote.RemoteInfo_SetDataSource
        ' The hostname is written from txtHostName1; txtHostName is only filled on load.
        mRemote.Hostname = txtHostName1.Text
        mRemote.Remote_Port1 = Convert.ToUInt16(nudCtrlPort.Value)
        mRemote.Remote_Port2 = Convert.ToUInt16(nudRemPort.Value)
    End Sub
    Private Sub RemoteInfo_GetDataSource() Handles mRemote.RemoteInfo_GetDataSource
        txtHostName.Text = mRemote.Hostname
        txtHostName1.Text = mRemote.Hostname
        nudCtrlPort.Value = mRemote.Remote_Port1
        ' Remote_Port2 also feeds the connect status in GetFromNonBindingData, where the text "0"
        ' means disconnected.
        txtDataPort.Text = mRemote.Remote_Port2
        nudRemPort.Value = mRemote.Remote_Port2


        If mRemote.Remote_IP = "" Then
            txtRemIP.Text = "0.0.0.0"
        Else
            txtRemIP.Text = mRemote.Remote_IP
        End If
        Return
    End Sub

    Private Sub NetworkInfo_SetDataSource() Handles mNetwork.NetworkInfo_SetDataSource
        ' For RC33 the socket type is written only when tbNetwork cannot be selected, as after the
        ' RC34 setter removes it from tabMain; the combo index maps 0→1, 1→2, 2→3, and anything
        ' else to 0.
        If mSystem.Model_Name = "RC33" Then
            If (tbNetwork.CanSelect = False) Then
                If (cbxSocket.SelectedIndex = 0) Then
                    mNetwork.Socket_Type = 1
                ElseIf (cbxSocket.SelectedIndex = 1) Then
                    mNetwork.Socket_Type = 2
                ElseIf (cbxSocket.SelectedIndex = 2) Then
                    mNetwork.Socket_Type = 3
                Else
                    mNetwork.Socket_Type = 0
                End If
            End If
        ElseIf mSystem.Model_Name = "RC34" Then
            ' RC34 always stores socket type 2 whatever the controls show; other models leave
            ' Socket_Type unchanged.
            mNetwork.Socket_Type = 2
        End If
    End Sub
#End Region

End Class
