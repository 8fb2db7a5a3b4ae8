' Handles the main form's analog-input type, unit and range settings, the two totalizer counters
' and the totalizer data type. Each one builds an ASCII command frame starting with "#FF", sends
' it over mHwConfig.CurrentChannel and checks the reply text. Every exchange runs in the same
' order: set ReceiveTimeout, call SendMessage, show ErrMessage and stop if it fails, then read
' GetByteData and look for an "OK" or "ERROR" marker. Values the device accepts are copied into
' the records behind the binding sources, so the bound controls show them. setComboAiType and
' getComboAiType translate between cbxAiType positions and device type codes, and the other
' handlers keep dependent controls and the cursor in step.
Imports System.Text
Imports System.ComponentModel
Imports System.Threading
Imports MELVANEX

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Define variable/constant"

#If False Then ' A repeat of the field in MainForm.Binding.vb, which is built.
    Private Property mHwConfig As CL32
#End If

    'declare Binding source()

    'Required by the Windows Form Designer

#End Region

#Region " Control event"

    Private Sub cmbRecItv6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecItv6.SelectedIndexChanged
        recAverage_AddItems(5)
    End Sub

    Private Sub mnModem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnModem.Click
        mHwConfig.ModemDisp.ShowDialog()
    End Sub

    ''' <summary>
    ''' The backup option can only be used while a new tab is chosen; leaving that choice disables
    ''' it but keeps its checked state.
    ''' </summary>
    Private Sub radNewTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radNewTab.CheckedChanged
        If radNewTab.Checked Then
            chkBackup.Enabled = True
        Else : chkBackup.Enabled = False
        End If
    End Sub

    Private Sub mnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mHwConfig.UploadDisp.ShowDialog()
    End Sub

    ''' <summary>
    ''' Gain positions 0 to 3 fill a fixed range and lock both boxes. Position 4 unlocks them,
    ''' presets the minimum to "0.0" and clears the maximum for the user to type. Any other index,
    ''' such as -1 with nothing selected, leaves both boxes locked with their old text.
    ''' </summary>
    Private Sub cbxGain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxGain.SelectedIndexChanged
        txtMinVal.ReadOnly = True
        txtMaxVal.ReadOnly = True
        If cbxGain.SelectedIndex = 0 Then
            txtMinVal.Text = "0.0"
            txtMaxVal.Text = "0.1"
        ElseIf cbxGain.SelectedIndex = 1 Then
            txtMinVal.Text = "0.0"
            txtMaxVal.Text = "0.5"
        ElseIf cbxGain.SelectedIndex = 2 Then
            txtMinVal.Text = "0.0"
            txtMaxVal.Text = "1.0"
        ElseIf cbxGain.SelectedIndex = 3 Then
            txtMinVal.Text = "0.0"
            txtMaxVal.Text = "2.0"
        ElseIf cbxGain.SelectedIndex = 4 Then
            txtMinVal.Text = "0.0"
            txtMinVal.ReadOnly = False

            txtMaxVal.Text = ""
            txtMaxVal.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the type register of every analog channel in turn. Each channel's register lies 64
    ''' addresses after the previous one, at offset 29. For ch = 2 the address is 512 + 128 + 29 =
    ''' 669. The address and the one-byte length are each turned into text by ConvByteToAsciiSwap
    ''' and joined after "#FFRREG".
    ''' </summary>
    Private Sub btnGetType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetType.Click
        Dim cmdData As Byte()
        Dim TxData As String
        Dim ch As Byte = 0
        ' The read length in bytes, sent as the word after the address in every read frame.
        Dim byteLength As UInt16 = 1
        Dim dataType As Byte = 0

        For ch = 0 To __AI_NUM - 1
            cmdData = BitConverter.GetBytes(CType(512 + (ch * 64) + 29, UInt16))
            TxData = ConvByteToAsciiSwap(cmdData)

            cmdData = BitConverter.GetBytes(byteLength)
            TxData = TxData + ConvByteToAsciiSwap(cmdData)

            cmdData = System.Text.Encoding.ASCII.GetBytes("#FFRREG" + TxData + vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            ' A send failure ends the whole loop, so channels after the failed one keep their
            ' previous type.
            If Not mHwConfig.CurrentChannel.SendMessage(cmdData) Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Exit For
            End If
            cmdData = mHwConfig.CurrentChannel.GetByteData
            TxData = System.Text.Encoding.ASCII.GetString(cmdData)

            ' The type code is taken as the two hex characters at offsets 4 and 5 of the reply.
            ' For example, "3C" there gives 60, which setComboAiType shows as position 0. A
            ' non-empty reply shorter than six characters makes Substring throw.
            If (TxData <> "") Then
                dataType = Convert.ToByte(TxData.Substring(4, 2), 16)
                DirectCast(bdAnalogs(ch).DataSource, bcAnalogInfo).Type = dataType

                ' The combo is set for every channel in turn, so after the loop it shows the type
                ' of the last channel that answered.
                setComboAiType(DirectCast(bdAnalogs(ch).DataSource, bcAnalogInfo).Type)
            End If

            ' The status text and timer are set once per loop pass, including passes where the
            ' reply was empty.
            tlsLabel.Text = "Read AI Type completely"
            tmrShowSt.Enabled = True

        Next ch
    End Sub

    ''' <summary>
    ''' Writes three register blocks for the channel chosen in numChannel, in this order: type at
    ''' offset 29, unit at offset 16, and range at offset 32, each inside the channel's 64-address
    ''' block based at &amp;H8200. Only a send failure stops the sequence. A reply without
    ''' "REG&gt;OK" just leaves that part of the bound record unchanged and moves on to the next
    ''' block.
    ''' </summary>
    Private Sub btnSetType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetType.Click
        Dim cmdData As Byte()
        Dim TxData As [String] = ""
        Dim set_type As Byte = 0
        Dim ch As Byte = 0
        Dim regAddr As UInt16 = 0
        Dim maxValue As Single = 0.0F
        Dim minValue As Single = 0.0F
        Dim strAiUnit As String = ""
        ' numChannel is one-based, so a value of 2 selects ch = 1. A value below 1 would make
        ' Convert.ToByte throw.
        ch = Convert.ToByte(numChannel.Value - 1)

        ' For ch = 1 the address is &H8200 + &H40 + &H1D = &H825D. ch * 64 is computed as Integer,
        ' so it does not overflow the Byte.
        regAddr = CType(&H8200 + ch * 64 + 29, UInt16)
        set_type = getComboAiType()
        ' The type code is sent as two hex digits, for example 60 becomes "3C". With no combo
        ' selection, getComboAiType returns 0 and "00" is sent.
        TxData = TxData + set_type.ToString("X2")
        cmdData = mProtocol.EncodeWREG(255, regAddr, TxData)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(cmdData) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If
        cmdData = mHwConfig.CurrentChannel.GetByteData
        TxData = System.Text.Encoding.ASCII.GetString(cmdData)
        If TxData.Contains("REG>OK") Then
            DirectCast(bdAnalogs(ch).DataSource, bcAnalogInfo).Type = set_type
            tlsLabel.Text = "Write AI Type completely"
            tmrShowSt.Enabled = True
        End If

        'ai unit
        regAddr = CType(&H8200 + ch * 64 + 16, UInt16)
        If cbxAiType.SelectedIndex = 0 Then
            strAiUnit = "mA"
        ElseIf cbxAiType.SelectedIndex = 1 Then
            strAiUnit = "Volt"
        ElseIf cbxAiType.SelectedIndex = 2 Then
            strAiUnit = "bar"
        End If
        ' The unit field is always 12 characters, padded with NUL characters. With no type
        ' selected, strAiUnit stays empty and twelve NULs are written.
        TxData = strAiUnit.PadRight(12, Chr(0))
        cmdData = System.Text.Encoding.ASCII.GetBytes(TxData)

        TxData = ConvByteToAscii(cmdData)
        cmdData = mProtocol.EncodeWREG(255, regAddr, TxData)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(cmdData) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If
        cmdData = mHwConfig.CurrentChannel.GetByteData
        TxData = System.Text.Encoding.ASCII.GetString(cmdData)
        If TxData.Contains("REG>OK") Then
            DirectCast(bdAnalogs(ch).DataSource, bcAnalogInfo).Unit = strAiUnit
            tlsLabel.Text = "Write AI Unit completely"
            tmrShowSt.Enabled = True
        End If

        'write max and min
        regAddr = CType(&H8200 + ch * 64 + 32, UInt16)
        ' The ranges are fixed per type: current 4 to 20, voltage 0 to 5, pressure 0 to 10.
        If cbxAiType.SelectedIndex = 0 Then
            minValue = 4.0
            maxValue = 20.0
        ElseIf cbxAiType.SelectedIndex = 1 Then
            minValue = 0
            maxValue = 5.0
        ElseIf cbxAiType.SelectedIndex = 2 Then
            minValue = 0
            maxValue = 10
        End If
        ' The payload holds four Singles of four bytes each, in the order max, min, max, min. This
        ' matches the order in which, on success, the bound record's input maximum, input minimum,
        ' output maximum and output minimum are set. The input and output ranges are therefore
        ' always written as equal. The bytes come from BitConverter in the machine's byte order.
        cmdData = BitConverter.GetBytes(maxValue)
        TxData = ConvByteToAscii(cmdData)

        cmdData = BitConverter.GetBytes(minValue)
        TxData = TxData + ConvByteToAscii(cmdData)

        cmdData = BitConverter.GetBytes(maxValue)
        TxData = TxData + ConvByteToAscii(cmdData)

        cmdData = BitConverter.GetBytes(minValue)
        TxData = TxData + ConvByteToAscii(cmdData)

        cmdData = mProtocol.EncodeWREG(255, regAddr, TxData)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(cmdData) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If
        cmdData = mHwConfig.CurrentChannel.GetByteData
        TxData = System.Text.Encoding.ASCII.GetString(cmdData)
        If TxData.Contains("REG>OK") Then
            DirectCast(bdAnalogs(ch).DataSource, bcAnalogInfo).Maximum_Input = maxValue
            DirectCast(bdAnalogs(ch).DataSource, bcAnalogInfo).Minimum_Input = minValue
            DirectCast(bdAnalogs(ch).DataSource, bcAnalogInfo).Maximum_Output = maxValue
            DirectCast(bdAnalogs(ch).DataSource, bcAnalogInfo).Minimum_Output = minValue
            tlsLabel.Text = "Write AI Max-Min completely"
            tmrShowSt.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Type codes other than 60, 43 and 47 leave the current combo selection unchanged.
    ''' </summary>
    Public Sub setComboAiType(ByVal type As Integer)
        Select Case type
            Case 60
                cbxAiType.SelectedIndex = 0
            Case 43
                cbxAiType.SelectedIndex = 1
            Case 47
                cbxAiType.SelectedIndex = 2
        End Select
    End Sub

    ''' <summary>
    ''' This is the inverse of setComboAiType. With no selection (index -1), or any position past 2,
    ''' it returns 0.
    ''' </summary>
    Public Function getComboAiType() As Byte
        getComboAiType = 0
        If cbxAiType.SelectedIndex = 0 Then
            getComboAiType = 60
        ElseIf cbxAiType.SelectedIndex = 1 Then
            getComboAiType = 43
        ElseIf cbxAiType.SelectedIndex = 2 Then
            getComboAiType = 47
        End If
    End Function

    ''' <summary>
    ''' Positions 0 and 1 use the current/voltage settings. Every other index, including -1 with
    ''' nothing selected, enables the pressure group instead.
    ''' </summary>
    Private Sub cbxAiType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxAiType.SelectedIndexChanged
        If cbxAiType.SelectedIndex = 0 OrElse cbxAiType.SelectedIndex = 1 Then
            grpCurrVolt.Enabled = True
            grpPressure.Enabled = False
        Else
            grpCurrVolt.Enabled = False
            grpPressure.Enabled = True
        End If
    End Sub

    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        ReadOnLoad()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Sends a "#FFWTOT" frame made of a two-digit channel number and the four bytes of val
    ''' converted by ConvByteToAscii. Any channel other than 0 or 1 returns False before anything is
    ''' sent. The 5000 ms timeout is longer than the 1000 ms used for register access.
    ''' </summary>
    Private Function WriteTotal(ByVal ch As Byte, ByVal val As UInt32) As Boolean
        Dim cmd As Byte()
        Dim cmdStr As String
        cmd = BitConverter.GetBytes(val)
        cmdStr = ConvByteToAscii(cmd)
        Dim chNo As String = "00"
        Select Case ch
            Case 0
                chNo = "00"
            Case 1
                chNo = "01"
            Case Else
                Return False
        End Select
        cmd = System.Text.Encoding.ASCII.GetBytes("#FFWTOT" + chNo + cmdStr + vbCr)
        Me.mHwConfig.CurrentChannel.ReceiveTimeout = 5000
        Dim CmdData As Byte()

        If Not mHwConfig.CurrentChannel.SendMessage(cmd) Then
            MessageBox.Show(Me.mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return False
        End If
        CmdData = Me.mHwConfig.CurrentChannel.GetByteData
        cmdStr = System.Text.Encoding.ASCII.GetString(CmdData)

        ' True is returned only for "WTOT>OK". A "WTOT>ERROR" reply also shows a message box,
        ' while any other reply returns False silently.
        If cmdStr.Contains("WTOT>OK") Then
            Return True
        ElseIf cmdStr.Contains("WTOT>ERROR") Then
            MessageBox.Show("Write totalize value error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Opens the totalizer dialog for counter 0. It passes the tag's data type, the first digital
    ''' input's Multiply factor and the value currently shown. The box text must convert with CDec,
    ''' otherwise the handler throws. After an accepted write the inputs are read again so the box
    ''' shows the device value. In every accepted case, focus finally lands on btnSetType.
    ''' </summary>
    Private Sub txtTotal1Value_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtTotal1Value.MouseDoubleClick
        Dim dataType As Byte = CByte(DirectCast(bdTagInfo(0).DataSource, bcTagInfo).data_type)
        Dim curVal As Decimal = CDec(CType(sender, TextBox).Text)
        Dim multify As Single = CType(bdDiInfos(0).DataSource, bcDigitalInfo).Multiply
        Dim frmTotal1 = New frmTotal(0, multify, curVal, dataType)
        If frmTotal1.ShowDialog() = DialogResult.OK Then
            Dim write_val As UInt32 = frmTotal1.total
            If Me.WriteTotal(0, write_val) Then
                ReadInput()
            End If
            btnRefresh.Select()
            btnSetType.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Counter 1 follows the same steps as counter 0, using the second tag and digital-input
    ''' records.
    ''' </summary>
    Private Sub txtTotal2Value_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtTotal2Value.MouseDoubleClick
        Dim dataType As Byte = CByte(DirectCast(bdTagInfo(1).DataSource, bcTagInfo).data_type)
        Dim curVal As Decimal = CDec(CType(sender, TextBox).Text)
        Dim multify As Single = CType(bdDiInfos(1).DataSource, bcDigitalInfo).Multiply
        Dim frmTotal2 = New frmTotal(1, multify, curVal, dataType)
        If frmTotal2.ShowDialog() = DialogResult.OK Then
            Dim write_val As UInt32 = frmTotal2.total
            If Me.WriteTotal(1, write_val) Then
                ReadInput()
            End If
            btnRefresh.Select()
            btnSetType.Focus()
        End If
    End Sub

    Private Sub txtTotal2Value_TextChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles txtTotal2Value.TextChanged

    End Sub

    ''' <summary>
    ''' The pointer shows a hand while it is over either total box, and goes back to default on
    ''' leave. Double-clicking the box opens the edit dialog.
    ''' </summary>
    Private Sub txtTotal1Value_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotal1Value.MouseHover
        Cursor = Cursors.Hand
    End Sub

    Private Sub txtTotal1Value_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotal1Value.MouseLeave
        Cursor = Cursors.Default
    End Sub

    Private Sub txtTotal2Value_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotal2Value.MouseHover
        Cursor = Cursors.Hand
    End Sub

    Private Sub txtTotal2Value_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotal2Value.MouseLeave
        Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Turning a digital input off also turns off its totalizer. Turning it on does not re-enable
    ''' the totalizer.
    ''' </summary>
    Private Sub chkDi2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDi2.CheckedChanged
        If Not chkDi2.Checked Then
            chkTotal2En.Checked = False
        End If
    End Sub

    Private Sub chkDi1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDi1.CheckedChanged
        If Not chkDi1.Checked Then
            chkTotal1En.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Reads the totalizer data type with "#FFRCTY", lets the user pick a new one, writes it with
    ''' "#FFWCTY" and then saves the configuration with "#FFSVCR". The save is sent only when the
    ''' write reply does not contain "WCTY&gt;ERROR", so an empty reply also leads to a save.
    ''' </summary>
    Private Sub TotalizerDataTypeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TotalizerDataTypeToolStripMenuItem.Click
        Dim cmd As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFRCTY" + vbCr)
        Dim cmdData As Byte()
        Dim cmdStr As [String] = ""

        mHwConfig.CurrentChannel.ReceiveTimeout = 5000
        If Not mHwConfig.CurrentChannel.SendMessage(cmd) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If

        cmdData = mHwConfig.CurrentChannel.GetByteData
        cmdStr = System.Text.Encoding.ASCII.GetString(cmdData)

        If cmdStr.Contains("RCTY>ERROR") Then
            MessageBox.Show("Write totalize value error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Dim type As Byte = 0
        Dim strObj As String = ""
        'get OK
        cmdStr = cmdStr.Substring(cmdStr.IndexOf(">") + 1)
        ' A reply shorter than four characters after the ">" ends the handler silently, with no
        ' dialog.
        If cmdStr.Length >= 4 Then   '#FFRCTY > 00 \r min 4 data length
            If cmdStr.EndsWith(vbCr) Then
                cmdStr = cmdStr.Remove(cmdStr.Length - 1) 'remove enter
            End If
            ' Only the first converted byte is used, and values above 2 are clamped to 2 so the
            ' dialog always starts on one of its three choices.
            type = ConvValueAsciiToByte(cmdStr, cmdStr.Length)(0)
            If type > 2 Then
                type = 2
            End If
            'call dialog config data type 00 01 02
            Dim frmDataType1 As New frmDataType(type) '0..2
            If frmDataType1.ShowDialog() = DialogResult.OK Then
                setWaitCursor()
                type = frmDataType1.type
                strObj = "00"
                ' Any value outside 0 to 2 returned by the dialog is sent as "02".
                Select Case type
                    Case 0
                        strObj = "00"
                    Case 1
                        strObj = "01"
                    Case 2
                        strObj = "02"
                    Case Else
                        strObj = "02"
                End Select
                'Call write function core command
                cmd = System.Text.Encoding.ASCII.GetBytes("#FFWCTY" + strObj + vbCr)
                mHwConfig.CurrentChannel.ReceiveTimeout = 5000
                If Not mHwConfig.CurrentChannel.SendMessage(cmd) Then
                    MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Else
                    cmdData = mHwConfig.CurrentChannel.GetByteData
                    cmdStr = System.Text.Encoding.ASCII.GetString(cmdData)
                    If cmdStr.Contains("WCTY>ERROR") Then
                        MessageBox.Show("Write data type error", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        'save to flash
                        cmd = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" + vbCr)
                        mHwConfig.CurrentChannel.ReceiveTimeout = 5000
                        ' A failed save send, or a reply without "SVCR>OK", restores the cursor
                        ' first and then throws out of the handler, so the completion message is
                        ' not shown.
                        If Not mHwConfig.CurrentChannel.SendMessage(cmd) Then
                            setDefaultCursor()
                            Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
                        End If
                        progressBar.PerformStep()
                        cmdData = mHwConfig.CurrentChannel.GetByteData()
                        cmdStr = System.Text.Encoding.ASCII.GetString(cmdData)
                        If Not cmdStr.Contains("SVCR>OK") Then
                            setDefaultCursor()
                            Throw New Exception("Save config fail")
                        End If
                        MessageBox.Show("Write Totalized data type have been completed", "Utility", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If

                setDefaultCursor()
            End If
        End If

    End Sub

    Private Sub txtTotal1Value_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotal1Value.MouseEnter
        Cursor = Cursors.Hand
    End Sub

    Private Sub txtTotal2Value_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTotal2Value.MouseEnter
        Cursor = Cursors.Hand
    End Sub

    Private Sub chkTotal1En_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTotal1En.CheckedChanged

    End Sub

#End Region

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base form is disposed even if disposing the component
        ' container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
