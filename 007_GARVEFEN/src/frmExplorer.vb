' Shows the hardware configurations held by a bpGarveFen object as a tree grouped by connection:
' each COM port, USB, LAN, or file only. From it the user can create, open, save, load and reset
' configs, and connect, read, write and reboot the attached modules. Load initializes bpGarveFen
' from an OLE DB database and builds the New menus from its model table, and each change to the
' config list is followed by RefreshTree, which rebuilds the tree from scratch. Child nodes carry
' their HwConfigBase and root nodes a channel-name string; a right-click stores the config's ID in
' mnuHwConfig.Tag, and the module menu handlers look the config up again from it. USB scanning
' probes ports one per timer tick while the click handler waits on DoEvents, and LAN scanning
' sends one broadcast and gathers replies on a second timer. Both scans then create and read a
' config for each selected reply, with mConfig forwarding read progress to the progress bar.
Imports MELVANEX

Public Class frmExplorer
    ''' <summary>
    ''' Chosen in frmExplorer_Load by operating-system bitness and handed to the cDaConn that
    ''' mGarveFen.InitData receives.
    ''' </summary>
    Dim SystemConnectionString As String = ""
    ''' <summary>
    ''' Used on 32-bit systems; access64 is used on 64-bit ones.
    ''' </summary>
    Private Const access32 As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=garvefen.cnf;Persist Security Info=False"
    Private Const access64 As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=garvefen.cnf;Persist Security Info=False"

    ''' <summary>
    ''' Owns the model table, the open channels and the config list that RefreshTree draws.
    ''' </summary>
    Private mGarveFen As bpGarveFen
    ''' <summary>
    ''' Points at the config being read during a scan, so its ProgressRegProg event drives
    ''' ShowProgress; set to Nothing after each scan so those events stop reaching the form.
    ''' </summary>
    Private WithEvents mConfig As HwConfigBase
    ''' <summary>
    ''' mdtCOM holds the system port list from CreateCOMPortList; mdtConfig lists ports already held
    ''' by configs so the USB scan can leave them out.
    ''' </summary>
    Private mdtCOM, mdtUDP, mdtConfig As DataTable
    ''' <summary>
    ''' Results of the latest USB or LAN scan; the schema depends on which scan built it, the LAN
    ''' table having an extra MAC column before IsSelected. Only rows with IsSelected true become
    ''' configs.
    ''' </summary>
    Public mdtScan As DataTable
    Private mbsc As New BindingSource
    ''' <summary>
    ''' Ports still to be probed by tmUSB_Tick, filled in PortName order.
    ''' </summary>
    Private mScanComs As New List(Of String)
    ''' <summary>
    ''' Reply addresses of LAN modules, indexed in step with the rows tmLan_Tick adds to mdtScan.
    ''' </summary>
    Private mScanLans As New List(Of String)
    ''' <summary>
    ''' Cursor into mScanComs shared by smuUSBNodeRefresh_Click, which sets it, and tmUSB_Tick,
    ''' which advances it.
    ''' </summary>
    Private mScaningIndex As Integer
    ''' <summary>
    ''' After a successful Decode its MessageData holds the reply payload that both scan timers cut
    ''' into fields.
    ''' </summary>
    Private mProtocol As New ZaldedorProtocol
    ''' <summary>
    ''' Broadcast channel left open between tsLan_Click and tmLan_Tick, which reads the replies and
    ''' then closes it.
    ''' </summary>
    Private mLanPort As bcChannelUDP
    Private mSendBytes() As Byte
    ''' <summary>
    ''' Set by tmUSB_Tick after the last port to release the wait loop in smuUSBNodeRefresh_Click.
    ''' </summary>
    Private mFlagStop As Boolean = False

    ''' <summary>
    ''' Prepares mGarveFen and fills both New menus before drawing the tree; any exception here
    ''' shows its message and ends the program.
    ''' </summary>
    Private Sub frmExplorer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not System.Environment.Is64BitOperatingSystem Then
            SystemConnectionString = access32
        Else
            SystemConnectionString = access64
        End If

        Try
            Dim EcabConn As New cDaConn(DataProviderType.OleDb, SystemConnectionString, 1000)

            ' If InitData fails, the program ends here because every later handler uses mGarveFen.
            mGarveFen = New MELVANEX.bpGarveFen
            If Not mGarveFen.InitData(EcabConn) Then
                MsgBox(mGarveFen.ErrMessage)
                End
            End If

            Dim modelEcab As New bcHwModel

            ' Models are visited in Model_ID order, so when one model name has several versions,
            ' the first ID in that order becomes the Tag of its smuNewFile entry.
            For Each hwRow As DataRow In mGarveFen.HwModelTB.Select("", "Model_ID")
                modelEcab.SourceRow = hwRow

                ' DUMMY rows are left out of both menus; the scans still fall back to a DUMMY
                ' config for modules with no matching model.
                If modelEcab.Model_Name <> "DUMMY" Then

                    Dim hasModel As Boolean = False

                    ' Entries are matched by their displayed text, so smuNewFile gets one entry
                    ' per model name however many versions exist.
                    For Each compareItem As ToolStripItem In smuNewFile.DropDownItems
                        If modelEcab.Model_Name = compareItem.ToString Then
                            hasModel = True
                            Exit For
                        End If
                    Next

                    If Not hasModel Then
                        Dim ts As ToolStripItem
                        ts = smuNewFile.DropDownItems.Add(modelEcab.Model_Name)
                        ts.Tag = modelEcab.Model_ID
                        AddHandler ts.Click, AddressOf smuNewFile_Click
                    End If

                    ' smuFileNodeNew lists every version instead, e.g. a model with versions 1.0
                    ' and 2.0 gets two entries, Name-1.0 and Name-2.0.
                    Dim tsFile As ToolStripItem
                    tsFile = smuFileNodeNew.DropDownItems.Add(String.Format("{0}-{1}", modelEcab.Model_Name, modelEcab.Model_Version))
                    tsFile.Tag = modelEcab.Model_ID
                    ' Both menus share smuNewFile_Click, which passes the item's Tag (a Model_ID)
                    ' to NewHwConfig.
                    AddHandler tsFile.Click, AddressOf smuNewFile_Click

                End If
            Next

            tsStatus.Text = ""


            RefreshTree()
        Catch ex As Exception
            MsgBox(ex.Message)
            End
        End Try


    End Sub

    ''' <summary>
    ''' Rebuilds the whole tree from mGarveFen.HwConfigs. Each child node's Tag holds its
    ''' HwConfigBase, and each root node's Tag holds a channel-name string; other handlers tell
    ''' nodes apart by this.
    ''' </summary>
    Private Function RefreshTree() As Boolean

        ' hwConfigEcab2 writes rows while the table is filled; hwConfigEcab reads them back in
        ' sorted order.
        Dim hwConfigEcab As New bcSysHwConfigList
        Dim hwConfigEcab2 As New bcSysHwConfigList

        Dim hwConfigTable As DataTable = bcSysHwConfigList.CreateTable

        Try
            For Each hwConfig As HwConfigBase In mGarveFen.HwConfigs
                ' Each row is created with the config's ConfigID as its first value, and the
                ' second pass uses it to fetch the config again.
                hwConfigEcab2.SourceRow = hwConfigTable.Rows.Add(hwConfig.ConfigID)
                With hwConfigEcab2
                    .Model_ID = hwConfig.Model_ID
                    .Model_Name = hwConfig.Model_Name
                    .FW_Version = hwConfig.FW_Version
                    .Serial_Number = hwConfig.Serial_Number
                    .File_Name = hwConfig.FileName

                    ' Defaults for a config with no channel: it goes under the FILE root and is
                    ' described by its file name.
                    .Node_Type = sysChannelType.UndefinedCh
                    .Channel_Name = "FILE"
                    .NodeDescription = String.Format("{0}-{1} ", _
                    hwConfig.Model_Name, _
                    hwConfig.FileName)

                    If Not hwConfig.CurrentChannel Is Nothing Then
                        ' Matched by type name. A COM config's root is named after its own port,
                        ' while all USB configs share the USB root and all LAN configs share the
                        ' LAN root.
                        Select Case hwConfig.CurrentChannel.GetType.Name
                            Case GetType(bcChannelCOM).Name
                                .Node_Type = sysChannelType.COM
                                .Channel_Name = hwConfig.CurrentChannel.Name
                                .NodeDescription = String.Format("{0}-{1}: {2} ", _
                                hwConfig.Model_Name, _
                                hwConfig.Serial_Number, _
                                hwConfig.Module_name)

                            Case GetType(bcChannelUSB).Name
                                .Node_Type = sysChannelType.USB
                                .Channel_Name = "USB"
                                .NodeDescription = String.Format("{0}-{1}: {2} (Port={3}) ", _
                                hwConfig.Model_Name, _
                                hwConfig.Serial_Number, _
                                hwConfig.Module_name, _
                                hwConfig.CurrentChannel.Name)
                            Case GetType(bcChannelUDP).Name
                                .Node_Type = sysChannelType.LAN
                                .Channel_Name = "LAN"
                                .NodeDescription = String.Format("{0}-{1}: {2} (IP={3})", _
                                hwConfig.Model_Name, _
                                hwConfig.Serial_Number, _
                                hwConfig.Module_name, _
                                hwConfig.CurrentChannel.Name)
                        End Select
                    End If

                End With
            Next
        Catch ex As Exception
            ' An exception returns False before tvw.Nodes.Clear runs, so the previous tree stays
            ' on screen.
            MsgBox(ex.Message)
            Return False
        End Try

        Dim parentNode As TreeNode = Nothing

        tvw.Nodes.Clear()

        ' The sort keeps rows of one channel together, which the root test below needs, because a
        ' new root is made whenever Channel_Name differs from the previous row's. E.g. rows for
        ' COM3, COM3, COM5 give root COM3 with two children and root COM5 with one.
        For Each readRow As DataRow In hwConfigTable.Select("", "node_type,Channel_Name,NodeDescription ")
            hwConfigEcab.SourceRow = readRow

            Dim hwConfig As HwConfigBase = mGarveFen.GetHwConfig(hwConfigEcab.ConfigID)

            If parentNode Is Nothing OrElse parentNode.Text <> hwConfigEcab.Channel_Name Then
                ' The key equals the text, so the ContainsKey checks below and
                ' smuSerialNodeScan_Click can find roots by channel name.
                parentNode = tvw.Nodes.Add(hwConfigEcab.Channel_Name, hwConfigEcab.Channel_Name)
                ' A string Tag marks a root node; smuSerialClose_Click tests for exactly this.
                parentNode.Tag = hwConfigEcab.Channel_Name
                Select Case hwConfigEcab.Node_Type
                    Case sysChannelType.COM
                        parentNode.ContextMenuStrip = mnuSerialNode
                    Case sysChannelType.USB
                        parentNode.ContextMenuStrip = mnuUSBNode
                    Case sysChannelType.LAN
                        parentNode.ContextMenuStrip = mnuLANNode
                    Case sysChannelType.UndefinedCh
                        parentNode.ContextMenuStrip = mnuFileNode

                End Select
            End If

            Dim node As TreeNode = parentNode.Nodes.Add(hwConfigEcab.NodeDescription)
            ' Handlers cast this Tag back to HwConfigBase, so only child nodes may hold a config.
            node.Tag = hwConfig

            node.ContextMenuStrip = mnuHwConfig

        Next

        ' The USB, LAN and Serial roots are added even with no configs under them, so their scan
        ' and open menus stay reachable.
        If Not tvw.Nodes.ContainsKey("USB") Then
            parentNode = tvw.Nodes.Add("USB", "USB")
            parentNode.Tag = "USB"
            parentNode.ContextMenuStrip = mnuUSBNode
        End If

        If Not tvw.Nodes.ContainsKey("LAN") Then
            parentNode = tvw.Nodes.Add("LAN", "LAN")
            parentNode.Tag = "LAN"
            parentNode.ContextMenuStrip = mnuLANNode
        End If
        If Not tvw.Nodes.ContainsKey("Serial") Then
            parentNode = tvw.Nodes.Add("Serial", "Serial")
            parentNode.Tag = "Serial"
            parentNode.ContextMenuStrip = mnuSerialNode
        End If

        tvw.ExpandAll()

        Return True

    End Function

    ''' <summary>
    ''' Right-click selects the node first, so handlers that read tvw.SelectedNode act on the node
    ''' that was clicked.
    ''' </summary>
    Private Sub tvw_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvw.NodeMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            tvw.SelectedNode = e.Node

            ' Root nodes are skipped here and show their own ContextMenuStrip assigned in
            ' RefreshTree.
            If Not e.Node.Parent Is Nothing Then

                Dim hwConfig As HwConfigBase = e.Node.Tag
                ' The module handlers read this ID back through GetHwConfig, so it has to be set
                ' before mnuHwConfig is shown.
                mnuHwConfig.Tag = hwConfig.ConfigID

                ' No channel means a file-only config, and every device command is disabled.
                ' Connected enables all commands but Connect; disconnected enables only Connect.
                If hwConfig.CurrentChannel Is Nothing Then
                    smuModuleConnect.Enabled = False
                    smuModuleDisconnect.Enabled = False
                    smuModuleReadConfig.Enabled = False
                    smuModuleWriteConfig.Enabled = False
                    smuModuleReboot.Enabled = False
                ElseIf hwConfig.CurrentChannel.Connected Then
                    smuModuleConnect.Enabled = False
                    smuModuleDisconnect.Enabled = True
                    smuModuleReadConfig.Enabled = True
                    smuModuleWriteConfig.Enabled = True
                    smuModuleReboot.Enabled = True
                Else
                    smuModuleConnect.Enabled = True
                    smuModuleDisconnect.Enabled = False
                    smuModuleReadConfig.Enabled = False
                    smuModuleWriteConfig.Enabled = False
                    smuModuleReboot.Enabled = False
                End If

                mnuHwConfig.Show(tvw, e.Location)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only child nodes open a form, since root Tags are strings rather than configs.
    ''' </summary>
    Private Sub tvw_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvw.NodeMouseDoubleClick
        If e.Button = Windows.Forms.MouseButtons.Left Then

            If Not e.Node.Parent Is Nothing Then

                Dim hwConfig As HwConfigBase = e.Node.Tag
                hwConfig.ShowConfigForm()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Wired to the New menu items added in frmExplorer_Load. The new config is listed and the tree
    ''' redrawn, but its form is not opened.
    ''' </summary>
    Private Sub smuNewFile_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim hwConfig As HwConfigBase = mGarveFen.NewHwConfig(CType(sender, ToolStripItem).Tag)

        If hwConfig Is Nothing Then
            MsgBox(mGarveFen.ErrMessage)
            Return
        End If


        mGarveFen.AddHwConfigToList(hwConfig)
        RefreshTree()
    End Sub

    ''' <summary>
    ''' Handles both Open menus. The tree is rebuilt before the form opens, so the config already
    ''' has its node.
    ''' </summary>
    Private Sub smuOpenFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuOpenFile.Click, smuFileNodeOpen.Click
        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim hwconfig As HwConfigBase = mGarveFen.OpenHwConfig(OpenFileDialog1.FileName)
            If hwconfig Is Nothing Then
                MsgBox(mGarveFen.ErrMessage)
                Return
            End If
            mGarveFen.AddHwConfigToList(hwconfig)
            RefreshTree()
            hwconfig.ShowConfigForm()
        End If
    End Sub

    Private Sub smuSaveFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuSaveFile.Click
        ' Acts only on a child node, whose Tag is a HwConfigBase.
        If Not tvw.SelectedNode Is Nothing AndAlso Not tvw.SelectedNode.Parent Is Nothing Then
            Dim hwconfig As HwConfigBase = tvw.SelectedNode.Tag

            ' A config never saved has no file path yet, so Save As runs instead.
            If hwconfig.IsNewFile Then
                smuSaveAs_Click(smuSaveAs, e)
                Return
            End If

            If mGarveFen.SaveHwConfig(hwconfig) Then
                MsgBox("Save Completed")
            Else
                MsgBox(String.Format("Save Error:{0}" & vbCrLf & _
                "{1}", mGarveFen.ErrMessage, hwconfig.FileName))
            End If
            ' A file-only config's node text includes its file name, so the tree is redrawn after
            ' saving.
            RefreshTree()
        End If
    End Sub

    ''' <summary>
    ''' The tree is redrawn after a Save As even when it failed; a cancelled dialog changes nothing.
    ''' </summary>
    Private Sub smuSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuSaveAs.Click
        If Not tvw.SelectedNode Is Nothing AndAlso Not tvw.SelectedNode.Parent Is Nothing Then

            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim fileName As String = SaveFileDialog1.FileName
                Dim hwconfig As HwConfigBase = tvw.SelectedNode.Tag

                If mGarveFen.SaveAsHwConfig(hwconfig, fileName) Then
                    MsgBox("Save Completed")
                Else
                    MsgBox(String.Format("Save Error:{0}" & vbCrLf & _
                    "{1}", mGarveFen.ErrMessage, fileName))
                End If

                RefreshTree()
            End If

        End If
    End Sub

    Private Sub smuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuAbout.Click
        Dim frm As New frmAbout
        frm.ShowDialog()
    End Sub

    Private Sub smuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuExit.Click
        ' Answering No keeps the window open; Yes closes the form.
        If MsgBox("Do you want to exit program?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Return
        End If

        Me.Close()
    End Sub

    ''' <summary>
    ''' Passes mnuHwConfig.Tag to NewHwConfig, and unlike smuNewFile_Click opens the new config's
    ''' form at once.
    ''' </summary>
    Private Sub smuModelNewFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim hwConfig As HwConfigBase = mGarveFen.NewHwConfig(mnuHwConfig.Tag)

        If hwConfig Is Nothing Then
            MsgBox(mGarveFen.ErrMessage)
            Return
        End If


        mGarveFen.AddHwConfigToList(hwConfig)
        RefreshTree()
        hwConfig.ShowConfigForm()
    End Sub

    ''' <summary>
    ''' Same save rule as smuSaveFile_Click, but the config comes from mnuHwConfig.Tag rather than
    ''' the tree selection, and the tree is not redrawn.
    ''' </summary>
    Private Sub smuModuleSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuModuleSave.Click
        Dim hwconfig As HwConfigBase = mGarveFen.GetHwConfig(mnuHwConfig.Tag)

        If hwconfig.IsNewFile Then
            ' smuModuleSaveAs_Click does not read its sender, so passing smuSaveAs has no effect
            ' on it.
            smuModuleSaveAs_Click(smuSaveAs, e)
            Return
        End If

        If mGarveFen.SaveHwConfig(hwconfig) Then
            MsgBox("Save Completed")
        Else
            MsgBox(String.Format("Save Error:{0}" & vbCrLf & _
            "{1}", mGarveFen.ErrMessage, hwconfig.FileName))
        End If

    End Sub

    Private Sub smuModuleSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuModuleSaveAs.Click
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim fileName As String = SaveFileDialog1.FileName
            Dim hwconfig As HwConfigBase = mGarveFen.GetHwConfig(mnuHwConfig.Tag)

            If mGarveFen.SaveAsHwConfig(hwconfig, fileName) Then
                MsgBox("Save Completed")
            Else
                MsgBox(String.Format("Save Error:{0}" & vbCrLf & _
                "{1}", mGarveFen.ErrMessage, fileName))
            End If

        End If
    End Sub

    ''' <summary>
    ''' The tree is rebuilt even when removal fails, after the error has been shown.
    ''' </summary>
    Private Sub smuModuleCloseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuModuleCloseFile.Click
        Dim hwconfig As HwConfigBase = mGarveFen.GetHwConfig(mnuHwConfig.Tag)
        If Not mGarveFen.RemoveHwConfigFromList(hwconfig) Then
            MsgBox(mGarveFen.ErrMessage)
        End If
        RefreshTree()
    End Sub

    Private Sub smuModuleShowForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuModuleShowForm.Click
        Dim hwConfig As HwConfigBase = mGarveFen.GetHwConfig(mnuHwConfig.Tag)

        hwConfig.ShowConfigForm()
    End Sub

    ''' <summary>
    ''' Loads register data from a file into the right-clicked config after two checks: the file
    ''' must yield a model ID, and that ID must equal the config's Model_ID. E.g. a file for another
    ''' model stops at the second message, and SetRegData is never called.
    ''' </summary>
    Private Sub smuModuleLoadFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuModuleLoadFile.Click

        If OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

            Dim fileName As String = OpenFileDialog1.FileName

            Dim data As DataTable = mGarveFen.GetConfigFileData(fileName)

            If data Is Nothing Then
                MsgBox(mGarveFen.ErrMessage)
                Return
            End If

            ' An empty result from GetModelID is treated as a file of an unknown format.
            Dim modelID As String = dsaRegData.GetModelID(data)

            If modelID = "" Then
                MsgBox("It isn't zaldedor config file format.")
                Return
            End If


            Dim hwconfig As HwConfigBase = mGarveFen.GetHwConfig(mnuHwConfig.Tag)

            If hwconfig.Model_ID <> modelID Then
                MsgBox("It isn't same Hardware version.")
                Return
            End If

            If Not hwconfig.SetRegData(data) Then
                MsgBox(hwconfig.ErrMessage)
                Return
            End If

            hwconfig.ShowConfigForm()

        End If

    End Sub

    ''' <summary>
    ''' On success the form is shown so the user sees the defaults; on failure only the error
    ''' appears.
    ''' </summary>
    Private Sub smuModuleSetDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuModuleSetDefault.Click
        Dim hwconfig As HwConfigBase = mGarveFen.GetHwConfig(mnuHwConfig.Tag)
        If Not hwconfig.SetToDefaultConfig() Then

            MsgBox(hwconfig.ErrMessage)

            Return

        End If
        hwconfig.ShowConfigForm()
    End Sub

    Private Sub smuModuleConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuModuleConnect.Click
        Dim hwconfig As HwConfigBase = mGarveFen.GetHwConfig(mnuHwConfig.Tag)

        ' The channel state is checked again here because it may have changed since the menu items
        ' were enabled.
        If Not hwconfig.CurrentChannel Is Nothing AndAlso Not hwconfig.CurrentChannel.Connected Then

            If hwconfig.CurrentChannel.Connect() Then
                MsgBox(hwconfig.Serial_Number & " is connected.")
            Else
                MsgBox(hwconfig.ErrMessage)
            End If
        End If
    End Sub

    Private Sub smuModuleDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuModuleDisconnect.Click
        Dim hwconfig As HwConfigBase = mGarveFen.GetHwConfig(mnuHwConfig.Tag)

        If Not hwconfig.CurrentChannel Is Nothing AndAlso hwconfig.CurrentChannel.Connected Then
            hwconfig.CurrentChannel.Disconnect()
        End If

    End Sub

    Private Sub smuModuleReadConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuModuleReadConfig.Click
        Dim hwconfig As HwConfigBase = mGarveFen.GetHwConfig(mnuHwConfig.Tag)

        If Not hwconfig.CurrentChannel Is Nothing AndAlso hwconfig.CurrentChannel.Connected Then
            ' The LAN scan passes the module's MAC address to ReadConfig; this handler passes an
            ' empty string.
            If hwconfig.ReadConfig("") Then
                MsgBox("Read config is completed.")
            Else
                MsgBox(hwconfig.ErrMessage)
            End If
        End If
    End Sub

    Private Sub smuModuleWriteConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuModuleWriteConfig.Click
        Dim hwconfig As HwConfigBase = mGarveFen.GetHwConfig(mnuHwConfig.Tag)

        If Not hwconfig.CurrentChannel Is Nothing AndAlso hwconfig.CurrentChannel.Connected Then

            If hwconfig.WriteConfig("") Then
                MsgBox("Write config is completed.")
            Else
                MsgBox(hwconfig.ErrMessage)
            End If
        End If
    End Sub

    Private Sub smuModuleReboot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuModuleReboot.Click
        Dim hwconfig As HwConfigBase = mGarveFen.GetHwConfig(mnuHwConfig.Tag)

        If Not hwconfig.CurrentChannel Is Nothing AndAlso hwconfig.CurrentChannel.Connected Then

            If hwconfig.RebootHardware() Then
                MsgBox("Reboot is completed.")
            Else
                MsgBox(hwconfig.ErrMessage)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The dialog can add channels and configs to mGarveFen, so the tree is rebuilt after it
    ''' closes.
    ''' </summary>
    Private Sub smuSerialOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuSerialOpen.Click, btnSerial.Click
        Dim frm As New frmCOMOpen
        If Not frm.InitData(mGarveFen) Then
            MsgBox(frm.ErrMessage)
            Return
        End If
        frm.ShowDialog()
        RefreshTree()

    End Sub

    ''' <summary>
    ''' Closes a COM root: its configs are dropped and its port is disconnected and removed from
    ''' mGarveFen.Channels.
    ''' </summary>
    Private Sub smuSerialClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuSerialClose.Click, smuSerialNodeClose.Click
        If Not tvw.SelectedNode Is Nothing Then
            ' Only root nodes carry a string Tag, so a selected module node makes this return at
            ' once.
            If Not tvw.SelectedNode.Tag.GetType Is GetType(String) Then
                Return

            End If

            ' Confirmation is asked only when configs hang under the port.
            If tvw.SelectedNode.Nodes.Count > 0 Then
                If MsgBox("Do you want to close this COM port?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Return

            End If

            Dim ch As bcChannelCOM = Nothing
            Dim hwconfig As HwConfigBase
            ' The loop walks tree nodes, not mGarveFen.HwConfigs, so removing configs from that
            ' collection does not disturb it. All configs under one COM root share its port, so
            ' keeping the last one's channel is enough.
            For Each node As TreeNode In tvw.SelectedNode.Nodes
                hwconfig = node.Tag

                ch = hwconfig.CurrentChannel
                ' Each config is detached from the channel before it is removed from the list
                ' under its ConfigID string key.
                hwconfig.CurrentChannel = Nothing

                mGarveFen.HwConfigs.Remove(hwconfig.ConfigID.ToString)


            Next

            ' A root with no children leaves ch as Nothing, so nothing is disconnected and only
            ' the tree is redrawn.
            If Not ch Is Nothing Then
                ch.Disconnect()

                mGarveFen.Channels.Remove(ch.Name)
            End If

            RefreshTree()

        End If

    End Sub

    ''' <summary>
    ''' COM roots are named after their channel, so the node text is the Channels key; if no such
    ''' channel exists, the scan dialog is not opened.
    ''' </summary>
    Private Sub smuSerialNodeScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuSerialNodeScan.Click
        Dim compareChannel As bcChannelCOM = mGarveFen.Channels.Item(tvw.SelectedNode.Text)

        If compareChannel Is Nothing Then Return
        Dim frm As New frmCOMScanHw
        frm.InitData(mGarveFen, compareChannel)
        frm.ShowDialog()
        RefreshTree()

    End Sub

    ''' <summary>
    ''' Rescans USB. It drops every USB config, finds ports not in use, and probes them one by one
    ''' from tmUSB_Tick while this handler waits. It then creates and reads a config for each
    ''' selected reply.
    ''' </summary>
    Private Sub smuUSBNodeRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuUSBNodeRefresh.Click, btnUSB.Click


        pgbar.Value = 0
        pgbar.Visible = True
        tsStatus.Text = "USB Port is being scanned."

        ' Configs are fetched by ID from 1 up to the running number instead of enumerating
        ' HwConfigs, so they can be removed inside the loop; IDs no longer in use give Nothing and
        ' are skipped.
        For s As Integer = 1 To mGarveFen.HwConfigID_RunningNo
            Dim hwconfig As HwConfigBase = mGarveFen.GetHwConfig(s)

            If Not hwconfig Is Nothing AndAlso Not hwconfig.CurrentChannel Is Nothing AndAlso hwconfig.CurrentChannel.GetType.Name = GetType(bcChannelUSB).Name Then
                If hwconfig.CurrentChannel.Connected Then
                    hwconfig.CurrentChannel.Disconnect()
                End If

                If Not mGarveFen.RemoveHwConfigFromList(hwconfig) Then
                    MsgBox(mGarveFen.ErrMessage)
                End If

            End If
        Next

        RefreshTree()

        mdtCOM = mGarveFen.CreateCOMPortList
        Dim strComPort As String

        If mdtCOM Is Nothing Then
            MessageBox.Show(mGarveFen.ErrMessage, "IO ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        ' A fresh scan table is bound to mbsc, and mdtConfig collects the ports still held by USB
        ' configs so they are not probed again.
        mdtScan = bcScanSerialHw.CreateTable
        mbsc.DataSource = mdtScan
        mScanComs.Clear()
        mdtConfig = bcScanSerialHw.CreateTable

        For Each hwconfig As HwConfigBase In mGarveFen.HwConfigs
            If Not hwconfig.CurrentChannel Is Nothing AndAlso hwconfig.CurrentChannel.GetType Is GetType(bcChannelUSB) Then
                mdtConfig.Rows.Add(hwconfig.CurrentChannel.Name, hwconfig.Model_Name, hwconfig.FW_Version, hwconfig.Serial_Number, hwconfig.Module_name, False)
            End If
        Next

        ' Only ports with a non-empty DeviceName are considered, in PortName order; Rows.Find
        ' looks each port up by mdtConfig's key.
        For Each readRow As DataRow In mdtCOM.Select("DeviceName<>''", "PortName")

            strComPort = readRow("PortName").ToString()

            If mdtConfig.Rows.Find(strComPort) Is Nothing Then
                mScanComs.Add(strComPort)
            End If

        Next

        ' Set to -1 because tmUSB_Tick increments before reading, so its first tick probes
        ' mScanComs(0).
        mScaningIndex = -1

        If mScanComs.Count = 0 Then
            tsStatus.Text = ""
            MsgBox("No new detected hardware.")
            pgbar.Visible = False
            Return
        End If

        Cursor = Cursors.WaitCursor
        ' The first probe starts after 300 ms; tmUSB_Tick uses 100 ms between later ports.
        tmUSB.Interval = 300
        tmUSB.Enabled = True
        mFlagStop = False
        ' The bar moves 20 before probing, 20 after it, and 10 for each selected module, then
        ' jumps to Maximum at the end.
        pgbar.Step = 20 : pgbar.PerformStep()

        ' Waits without returning: DoEvents lets the tmUSB ticks run until tmUSB_Tick sets
        ' mFlagStop after the last port, and the form keeps handling input meanwhile.
        Do Until mFlagStop
            Application.DoEvents()
        Loop

        pgbar.Step = 20 : pgbar.PerformStep()

        Dim scanHwUsb As New bcScanSerialHw

        ' Selected rows are read in StationNo order, and StationNo is handed to CreateChannelUSB,
        ' the same call tmUSB_Tick makes with a port name.
        For Each readRow As DataRow In mdtScan.Select("IsSelected=True", "StationNo")
            pgbar.Step = 10 : pgbar.PerformStep()

            scanHwUsb.SourceRow = readRow
            Dim usb As bcChannelUSB = mGarveFen.CreateChannelUSB(scanHwUsb.StationNo)
            If Not usb.Connect Then
                MsgBox(usb.ErrMessage)
                Continue For

            End If

            ' The model key keeps only the first two dot-separated parts of the firmware version
            ' and appends XX. E.g. 1.02.07 splits into 1, 02, 07, is cut to 1, 02, and becomes
            ' 1.02.XX, so NewHwConfig receives Model_Name-1.02.XX.
            Dim strFwVersion As String = scanHwUsb.FW_Version
            Dim strFw As String() = strFwVersion.Split("."c)

            Dim FWVersion As List(Of String) = strFw.ToList

            If FWVersion.Count > 2 Then
                Do Until FWVersion.Count = 2
                    FWVersion.RemoveAt(2)
                Loop
            End If

            ' A version with fewer than two parts cannot form the key, so its port is closed and
            ' the row is skipped.
            If FWVersion.Count < 2 Then
                usb.Disconnect()
                Continue For
            End If

            strFwVersion = String.Empty

            For Each ver As String In FWVersion
                strFwVersion &= ver & "."
            Next

            strFwVersion &= "XX"


            ' If no model matches the key, a DUMMY-0.00.00 config is used so the module can still
            ' be read and listed.
            Dim hwconfiguration As HwConfigBase = mGarveFen.NewHwConfig(scanHwUsb.Model_Name + "-" + strFwVersion)
            If hwconfiguration Is Nothing Then
                hwconfiguration = mGarveFen.NewHwConfig("DUMMY-0.00.00")
            End If

            hwconfiguration.CurrentChannel = usb
            ' 255 is also the first argument the probes pass to EncodeRREG.
            hwconfiguration.StationNo = 255
            ' Assigning mConfig routes its ProgressRegProg events to ShowProgress while ReadConfig
            ' runs.
            mConfig = hwconfiguration

            tsStatus.Text = scanHwUsb.Model_Name & "-" & scanHwUsb.Serial_no & " is being read."
            ' DoEvents lets the status text paint before the blocking read.
            Application.DoEvents()

            If Not mConfig.ReadConfig("") Then
                MsgBox(String.Format("{0} {1}-{2}  Read Error: {3}", usb.Name, scanHwUsb.Model_Name, scanHwUsb.Serial_no, hwconfiguration.ErrMessage))
                ' On a failed read the port is closed and no config is listed; on success the
                ' channel stays open and belongs to the new config.
                usb.Disconnect()
            Else
                mGarveFen.AddHwConfigToList(hwconfiguration)
            End If

        Next

        pgbar.Value = pgbar.Maximum

        RefreshTree()

        tsStatus.Text = ""
        ' Clearing mConfig detaches the progress event until the next scan sets it.
        mConfig = Nothing

ScanFinished:
        MsgBox("Scanning USB port is finished.")
        pgbar.Visible = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Probes one port per tick and appends a row to mdtScan for each reply that decodes.
    ''' </summary>
    Private Sub tmUSB_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmUSB.Tick
        ' The timer is stopped first so the next tick cannot start during a slow probe. It is
        ' restarted after each port, on the normal path and in the Catch.
        tmUSB.Enabled = False
        mScaningIndex += 1
        ' Past the last port the flag releases the wait loop and the timer is left off.
        If mScaningIndex >= mScanComs.Count Then
            mFlagStop = True
            Return
        End If
        Dim usb As bcChannelUSB = Nothing
        Try
            usb = mGarveFen.CreateChannelUSB(mScanComs(mScaningIndex))


            If Not usb.Connect Then
                MsgBox(usb.ErrMessage)
            Else
                ' Register read request; its reply is decoded into mProtocol.MessageData.
                mSendBytes = mProtocol.EncodeRREG(255, 0, 64)

                If usb.SendMessage(mSendBytes) Then
                    Dim byteData As Byte() = usb.GetByteData

                    If mProtocol.Decode(byteData) Then
                        ' MessageData uses two characters per unit: model is 12 units at chars
                        ' 0–23, firmware 8 at 24–39, serial number 8 at 52–67, and module name 12
                        ' at 84–107. A payload shorter than 108 characters makes Substring throw,
                        ' and the Catch then skips the port.
                        Dim model As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 12, mProtocol.MessageData.Substring(0, 24))
                        Dim Fwversion As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 8, mProtocol.MessageData.Substring(24, 16))
                        Dim serialNumber As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 8, mProtocol.MessageData.Substring(52, 16))
                        Dim moduleName As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 12, mProtocol.MessageData.Substring(84, 24))
                        ' Column order: port, model, firmware, serial number, module name, IsSelected.
                        mdtScan.Rows.Add(mScanComs(mScaningIndex), model, Fwversion, serialNumber, moduleName, True)
                    End If
                End If

                ' The probe connection is closed whether or not the reply decoded;
                ' smuUSBNodeRefresh_Click opens its own channel for each selected row.
                usb.Disconnect()
            End If

            tmUSB.Interval = 100
            tmUSB.Enabled = True

        Catch ex As Exception
            ' A port whose probe throws is closed and skipped, and the scan goes on.
            tmUSB.Interval = 100
            tmUSB.Enabled = True
            If Not usb Is Nothing Then usb.Disconnect()
        End Try

    End Sub

    ''' <summary>
    ''' Starts a LAN search. It drops LAN configs and sends one broadcast request; tmLan_Tick
    ''' gathers the replies and reads the modules.
    ''' </summary>
    Private Sub tsLan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles smuLandNodeSearch.Click, btnLAN.Click
        pgbar.Value = 0
        pgbar.Visible = True

        mdtScan = bcScanLanHw.CreateTable
        mbsc.DataSource = mdtScan
        mScanLans.Clear()

        mdtConfig = bcScanLanHw.CreateTable

        Try

            ' Same ID walk as the USB scan, so configs can be removed inside the loop.
            If mGarveFen.HwConfigs.Count > 0 Then

                For s As Integer = 1 To mGarveFen.HwConfigID_RunningNo
                    Dim hwconfig As HwConfigBase = mGarveFen.GetHwConfig(s)

                    If Not hwconfig Is Nothing AndAlso Not hwconfig.CurrentChannel Is Nothing AndAlso hwconfig.CurrentChannel.GetType.Name = GetType(bcChannelUDP).Name Then

                        CType(hwconfig.CurrentChannel, bcChannelUDP).Disconnect()

                        mGarveFen.RemoveHwConfigFromList(hwconfig)
                    End If
                Next

            End If

            mLanPort = New bcChannelUDP
            ' The broadcast address comes from settings, and port 8888 is used again for each
            ' module's channel in tmLan_Tick.
            mLanPort.IPAddress = My.Settings.LanBroadcastAddress
            mLanPort.PortNo = 8888


            If Not mLanPort.Connect Then
                MsgBox(mLanPort.ErrMessage)
                Return
            End If

            mScaningIndex = 0

            Dim macPrefix As String = "*FFFFFFFFFFFF*"

            Dim regBytes() As Byte = mProtocol.EncodeRREG(255, 0, 64)

            ' ReDim takes an upper bound, so the array holds 14 + regBytes.Length bytes. E.g. an
            ' 8-byte request gives 22 bytes: the ASCII prefix in 0–13 and the request in 14–21.
            ReDim mSendBytes(13 + regBytes.Length)

            System.Text.Encoding.ASCII.GetBytes(macPrefix, 0, macPrefix.Length, mSendBytes, 0)

            ' The request is copied in right after the prefix, at offset macPrefix.Length (14).
            Array.ConstrainedCopy(regBytes, 0, mSendBytes, macPrefix.Length, regBytes.Length)

            ' tmLan_Tick waits for ChkRecvTmo to report this timeout before it processes replies.
            mLanPort.ReceiveTimeout = 3
            If mLanPort.SendMessage(mSendBytes) Then
                tsStatus.Text = "LAN Port is being scanned."

                ' The timer starts only if the broadcast was sent, and ticks once a second.
                tmLan.Interval = 1000
                ' Becomes TMO when tmLan_Tick stops waiting for replies.
                tmLan.Tag = ""
                tmLan.Enabled = True

            End If

        Catch ex As Exception
            ' Any failure while setting up hides the bar and ends the search.
            MsgBox(ex.Message)
            pgbar.Visible = False
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Each tick moves the bar by 30 until ChkRecvTmo reports the timeout; only then are the queued
    ''' replies processed.
    ''' </summary>
    Private Sub tmLan_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmLan.Tick
        pgbar.Step = 30 : pgbar.PerformStep()

        If mLanPort.ChkRecvTmo() Then
            tmLan.Enabled = False
            tmLan.Tag = "TMO"
            pgbar.Value = pgbar.Maximum

            If mLanPort.UdpCntRecv > 0 Then

                Dim scanLanId As Integer = 0
                ' Drains the queued datagrams, skipping any whose text lacks REG>.
                Do While mLanPort.UdpCntRecv > 0
                    Dim remoteIP As String = mLanPort.GetRemoteIP
                    Dim byteData As Byte() = mLanPort.GetByteData
                    If IsNothing(byteData) Then Continue Do
                    If Not System.Text.Encoding.ASCII.GetString(byteData, 0, byteData.Length).Contains("REG>") Then
                        Continue Do
                    End If

                    Try
                        If mProtocol.Decode(byteData) Then
                            ' Same field layout as the USB probe, plus 6 MAC units at chars 68–79.
                            Dim model As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 12, mProtocol.MessageData.Substring(0, 24))
                            Dim Fwversion As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 8, mProtocol.MessageData.Substring(24, 16))
                            Dim serialNumber As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 8, mProtocol.MessageData.Substring(52, 16))
                            Dim mac_Address As String = RegDataUtil.AscDataToValue(esRegDataType.MAC_TYPE, 6, mProtocol.MessageData.Substring(68, 12))

                            Dim moduleName As String = RegDataUtil.AscDataToValue(esRegDataType.CHAR_TYPE, 12, mProtocol.MessageData.Substring(84, 24))

                            ' mScanLans and scanLanId grow together, so mScanLans(scanLanId) is
                            ' the address just added.
                            mScanLans.Add(remoteIP)

                            mdtScan.Rows.Add(mScanLans(scanLanId), model, Fwversion, serialNumber, moduleName, mac_Address, True)

                            scanLanId += 1

                        End If
                    Catch ex As Exception
                        ' Any exception while parsing a reply is reported as an IP conflict and
                        ' stops the draining; rows added before it are kept.
                        MsgBox("Error: IP Conflict!, Please check your module's IP")

                        Exit Do
                    End Try

                Loop
            End If


            ' With no answers the broadcast channel is closed here. On the other path, mLanPort
            ' is closed after the modules are read.
            If mdtScan.Rows.Count = 0 Then
                ' The tree is redrawn here because tsLan_Click removed the LAN configs.
                RefreshTree()
                MsgBox("No new detected hardware")
                mLanPort.Disconnect()
                tsStatus.Text = ""
                pgbar.Visible = False
                Return
            End If

            Dim scanHwLan As New bcScanLanHw

            ' Each selected row, in IPAddress order, gets a UDP channel to the module's own
            ' address.
            For Each readRow As DataRow In mdtScan.Select("IsSelected=True", "IPAddress")
                pgbar.Step = 10 : pgbar.PerformStep()

                scanHwLan.SourceRow = readRow
                Dim channel As New bcChannelUDP
                channel.IPAddress = readRow("IPAddress")
                channel.PortNo = 8888

                If Not channel.Connect() Then
                    MsgBox(channel.ErrMessage)
                    Continue For
                End If

                ' Unlike the USB scan, the firmware version goes into the model key exactly as
                ' reported.
                Dim hwconfiguration As HwConfigBase = mGarveFen.NewHwConfig(scanHwLan.Model_Name + "-" + scanHwLan.FW_Version)
                If hwconfiguration Is Nothing Then
                    hwconfiguration = mGarveFen.NewHwConfig("DUMMY-0.00.00")
                End If

                hwconfiguration.CurrentChannel = channel
                hwconfiguration.StationNo = 255
                mConfig = hwconfiguration

                tsStatus.Text = scanHwLan.Model_Name & "-" & scanHwLan.Serial_no & " is being read."
                Application.DoEvents()

                ' ReadConfig receives the MAC address taken from the module's reply.
                If Not mConfig.ReadConfig(readRow("Mac_Address")) Then
                    MsgBox(String.Format("{0} {1}-{2} Read Error: {3}", channel.Name, scanHwLan.Model_Name, scanHwLan.Serial_no, hwconfiguration.ErrMessage))
                    channel.Disconnect()

                Else
                    mGarveFen.AddHwConfigToList(hwconfiguration)
                End If

            Next

            ' The broadcast channel is closed only after every selected module has been read.
            mLanPort.Disconnect()

            RefreshTree()
            mConfig = Nothing
            tsStatus.Text = ""
            MsgBox("Scanning LAN port is finished.")
            pgbar.Visible = False
        End If


    End Sub

    ''' <summary>
    ''' Maps a 0–100 percent onto the bar's range, e.g. with Maximum 200 a percent of 40 gives 80. A
    ''' percent outside 0–100 would put Value outside the bar's range, which ProgressBar rejects
    ''' with an exception.
    ''' </summary>
    Private Sub ShowProgress(ByVal percent As Integer) Handles mConfig.ProgressRegProg
        pgbar.Value = CInt(percent * pgbar.Maximum / 100)
    End Sub

    ''' <summary>
    ''' Drops each USB config whose channel reports not connected and redraws the tree after every
    ''' removal.
    ''' </summary>
    Private Sub tmrChkUsb_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrChkUsb.Tick

        For Each hwconfig As HwConfigBase In mGarveFen.HwConfigs

            If Not hwconfig.CurrentChannel Is Nothing AndAlso hwconfig.CurrentChannel.GetType.Name = GetType(bcChannelUSB).Name AndAlso Not hwconfig.CurrentChannel.Connected Then

                If Not mGarveFen.RemoveHwConfigFromList(hwconfig) Then
                    MsgBox(mGarveFen.ErrMessage)
                End If

                RefreshTree()
            End If
        Next

    End Sub

    Private Sub tvw_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvw.AfterSelect

    End Sub
End Class
