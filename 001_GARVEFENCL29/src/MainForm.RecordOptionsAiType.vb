' Handles recorder-setup controls and reads or writes each analog input's type over the device
' channel. Each weekday checkbox redraws the recorder picture on a fresh bitmap sized to
' picBoxRec. Each interval combo refills its channel's averaging list, and the gain combo fills or
' unlocks the min/max fields. Reads and writes share one exchange: set a 1000 ms receive timeout
' on mHwConfig.CurrentChannel, send the frame, then take the reply with GetByteData. Values are
' copied into the bdAnalogs cache only after the device answers, and the type combo box converts
' between list positions and type codes through setComboAiType and getComboAiType.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Variable declaration"
    ''' <summary>
    ''' Each member has an explicit value from 0 to 4, so a stored or compared integer keeps meaning
    ''' the same step even if members are reordered.
    ''' </summary>
    Public Enum StateRec
        FirstSamp = 0
        StartSamp = 1
        ConfirmSamp = 2
        RepeatSamp = 3
        CheckSamp = 4
    End Enum
#End Region

#Region "Rec settings"


#Region "Recorder"
    ''' <summary>
    ''' The four weekday handlers are the same: build a bitmap the size of picBoxRec, then call
    ''' drawTableRec before brushItvRec, so the interval painting goes on top of the table.
    ''' </summary>
    Private Sub chkRecWed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecWed.CheckedChanged
        Dim picTables As Bitmap
        picTables = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(picTables)
        brushItvRec(picTables)
    End Sub

    Private Sub chkRecThu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecThu.CheckedChanged
        Dim picTables As Bitmap
        picTables = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(picTables)
        brushItvRec(picTables)
    End Sub

    Private Sub chkRecFri_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecFri.CheckedChanged
        Dim picTables As Bitmap
        picTables = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(picTables)
        brushItvRec(picTables)
    End Sub

    Private Sub chkRecSat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRecSat.CheckedChanged
        Dim picTables As Bitmap
        picTables = New Bitmap(picBoxRec.Width, picBoxRec.Height)
        drawTableRec(picTables)
        brushItvRec(picTables)
    End Sub

    ''' <summary>
    ''' Builds the averaging choices for channel ch (0 to 5, one per interval combo) as the divisors
    ''' of the interval's count, e.g. "30 second" gives 1, 2, 3, 5, 6, 10, 15, 30, and "1 minute"
    ''' and "1 hour" use the divisors of 60. The match is on exact text, so an interval not listed
    ''' here leaves the list empty.
    ''' </summary>
    Private Sub recAverage_AddItems(ByVal ch As Integer)
        recAverage(ch).Items.Clear()
        If recInterval(ch).Text = "1 second" Then
            recAverage(ch).Items.AddRange(New Object() {1})
        ElseIf recInterval(ch).Text = "2 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2})
        ElseIf recInterval(ch).Text = "3 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 3})
        ElseIf recInterval(ch).Text = "5 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 5})
        ElseIf recInterval(ch).Text = "10 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 5, 10})
        ElseIf recInterval(ch).Text = "15 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 3, 5, 15})
        ElseIf recInterval(ch).Text = "20 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 4, 5, 10, 20})
        ElseIf recInterval(ch).Text = "30 second" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 5, 6, 10, 15, 30})
        ElseIf recInterval(ch).Text = "1 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 4, 5, 6, 10, 12, 15, 20, 30, 60})
        ElseIf recInterval(ch).Text = "2 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2})
        ElseIf recInterval(ch).Text = "3 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 3})
        ElseIf recInterval(ch).Text = "5 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 5})
        ElseIf recInterval(ch).Text = "10 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 5, 10})
        ElseIf recInterval(ch).Text = "15 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 3, 5, 15})
        ElseIf recInterval(ch).Text = "20 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 4, 5, 10, 20})
        ElseIf recInterval(ch).Text = "30 minute" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 5, 6, 10, 15, 30})
        ElseIf recInterval(ch).Text = "1 hour" Then
            recAverage(ch).Items.AddRange(New Object() {1, 2, 3, 4, 5, 6, 10, 12, 15, 20, 30, 60})
        End If
        ' Sets "1" after every refill, which is in every list built above, so the shown average
        ' never stays at a value the new interval no longer offers.
        recAverage(ch).Text = "1"
    End Sub

    ''' <summary>
    ''' The six interval handlers pass 0 to 5, so cmbRecItvN drives index N-1 of recInterval and
    ''' recAverage.
    ''' </summary>
    Private Sub cmbRecItv1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecItv1.SelectedIndexChanged
        recAverage_AddItems(0)
    End Sub

    Private Sub cmbRecItv2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecItv2.SelectedIndexChanged
        recAverage_AddItems(1)
    End Sub

    Private Sub cmbRecItv3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecItv3.SelectedIndexChanged
        recAverage_AddItems(2)
    End Sub

    Private Sub cmbRecItv4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecItv4.SelectedIndexChanged
        recAverage_AddItems(3)
    End Sub

    Private Sub cmbRecItv5_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecItv5.SelectedIndexChanged
        recAverage_AddItems(4)
    End Sub

    Private Sub cmbRecItv6_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRecItv6.SelectedIndexChanged
        recAverage_AddItems(5)
    End Sub

    Private Sub mnModem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnModem.Click
        ' Opens the modem dialog held by mHwConfig modally, so the form waits until it closes.
        mHwConfig.ModemDisp.ShowDialog()
    End Sub

    Private Sub radNewTab_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radNewTab.CheckedChanged
        ' Runs on both checking and unchecking, so chkBackup is usable only while radNewTab is
        ' selected.
        If radNewTab.Checked Then
            chkBackup.Enabled = True
        Else
            chkBackup.Enabled = False
        End If
    End Sub

    Private Sub mnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mHwConfig.UploadDisp.ShowDialog()
    End Sub

#End Region

#End Region

    Private Sub cbxGain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxGain.SelectedIndexChanged
        ' Both fields are locked first, so only index 4 leaves them editable, and with no
        ' selection (-1) they stay locked with their old text.
        txtMinVal.ReadOnly = True
        txtMaxVal.ReadOnly = True
        If cbxGain.SelectedIndex = 0 Then
            txtMinVal.Text = 0
            txtMaxVal.Text = 0.1
        ElseIf cbxGain.SelectedIndex = 1 Then
            txtMinVal.Text = 0
            txtMaxVal.Text = 0.5
        ElseIf cbxGain.SelectedIndex = 2 Then
            txtMinVal.Text = 0
            txtMaxVal.Text = 1
        ElseIf cbxGain.SelectedIndex = 3 Then
            txtMinVal.Text = 0
            txtMaxVal.Text = 2
        ElseIf cbxGain.SelectedIndex = 4 Then
            ' Index 4 keeps the minimum at 0 but clears and unlocks both fields, leaving the user
            ' to type the maximum.
            txtMinVal.Text = 0
            txtMinVal.ReadOnly = False
            txtMaxVal.Text = ""
            txtMaxVal.ReadOnly = False
        End If
    End Sub

    Private Sub btnGetType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetType.Click
        Dim regAddr As UInt16 = 0, ai As Byte = 0, regData As UInt16 = 1, type As Byte = 0
        Dim result, str As String
        Dim byData() As Byte
        ' Reads every analog input in turn, e.g. ai = 2 reads address 512 + 2 * 64 + 29 = 669,
        ' each channel using its own 64-address block.
        For ai = 0 To __AI_NUM - 1
            regAddr = 512 + ai * 64 + 29
            byData = BitConverter.GetBytes(regAddr)
            str = ConvByteToAsciiSwap(byData)
            ' regData is the fixed value 1, sent after the address in the frame.
            byData = BitConverter.GetBytes(regData)
            str += ConvByteToAsciiSwap(byData)
            ' The frame is "#FFRREG" followed by the two converted values and a carriage return.
            byData = System.Text.Encoding.ASCII.GetBytes("#FFRREG" & str & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            Dim rtnval As Boolean = mHwConfig.CurrentChannel.SendMessage(byData)
            ' A failed send shows the channel's message and leaves the loop, so channels after the
            ' failing one are not read.
            If rtnval = False Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Exit For
            End If
            byData = mHwConfig.CurrentChannel.GetByteData()
            result = System.Text.Encoding.ASCII.GetString(byData)
            If Not result = "" Then
                ' Characters 4 and 5 of the reply are read as one hex byte. A reply shorter than 6
                ' characters or holding non-hex digits skips this input.
                If result.Length >= 6 AndAlso Byte.TryParse(result.Substring(4, 2), System.Globalization.NumberStyles.AllowHexSpecifier, Nothing, type) Then
                    bdAnalogs(ai).DataSource.Type = type
                    ' Called on every channel whose reply parses, so the combo box ends up showing
                    ' the type of the last such channel.
                    setComboAiType(bdAnalogs(ai).DataSource.Type)
                End If
            End If
            tlsLabel.Text = "Read AI Type completely"
            tmrShowSt.Enabled = True
        Next ai
    End Sub

    Private Sub btnSetType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetType.Click
        Dim byData() As Byte
        Dim str, unitValue As String
        Dim type As Byte = 0, ai As Byte = 0, regData As UInt16 = 1, regAddr As UInt16 = 0
        Dim maxInput, minInput As Single
        maxInput = 0 : minInput = 0
        unitValue = "" : str = ""

        ' numChannel is 1-based and ai is 0-based, so channel 1 writes the block at ai = 0.
        ai = Convert.ToByte(numChannel.Value - 1)
        ' Uses the same offset 29 as the read, but on a base of 33280, e.g. ai = 0 writes 33309.
        regAddr = 33280 + ai * 64 + 29
        type = getComboAiType()
        ' The type code goes as two uppercase hex digits, e.g. 47 becomes "2F".
        str += type.ToString("X2")
        byData = mProtocol.EncodeWREG(255, regAddr, str)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        Dim rtnval As Boolean = mHwConfig.CurrentChannel.SendMessage(byData)
        If rtnval = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If
        byData = mHwConfig.CurrentChannel.GetByteData()
        str = System.Text.Encoding.ASCII.GetString(byData)
        ' The cache is updated only when the reply contains "REG>OK". A reply without it does not
        ' stop the unit and range writes below; only a failed send does.
        If str.Contains("REG>OK") Then
            bdAnalogs(ai).DataSource.Type = type
            tlsLabel.Text = "Write AI Type completely"
            tmrShowSt.Enabled = True
        End If

        ' The unit is written at offset 16, e.g. ai = 0 writes 33296.
        regAddr = 33280 + ai * 64 + 16
        If cbxAiType.SelectedIndex = 0 Then
            unitValue = "mA"
        ElseIf cbxAiType.SelectedIndex = 1 Then
            unitValue = "Volt"
        ElseIf cbxAiType.SelectedIndex = 2 Then
            unitValue = "bar"
        End If
        ' Null characters pad the unit to a fixed 12 bytes, so "mA" goes out as 2 letters and 10
        ' nulls. With no selection the unit is empty and all 12 bytes are null.
        str = unitValue.PadRight(12, vbNullChar)
        byData = System.Text.Encoding.ASCII.GetBytes(str)
        str = ConvByteToAscii(byData)
        byData = mProtocol.EncodeWREG(255, regAddr, str)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        rtnval = mHwConfig.CurrentChannel.SendMessage(byData)
        If rtnval = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If
        byData = mHwConfig.CurrentChannel.GetByteData()
        str = System.Text.Encoding.ASCII.GetString(byData)
        If str.Contains("REG>OK") Then
            bdAnalogs(ai).DataSource.Unit = unitValue
            tlsLabel.Text = "Write AI Unit completely"
            tmrShowSt.Enabled = True
        End If

        ' The range block is at offset 32 (ai = 0 writes 33312) and takes 16 bytes: four 4-byte
        ' Single values in the order max, min, max, min.
        regAddr = 33280 + ai * 64 + 32
        If cbxAiType.SelectedIndex = 0 Then
            minInput = 4 : maxInput = 20
        ElseIf cbxAiType.SelectedIndex = 1 Then
            minInput = 0 : maxInput = 5
        ElseIf cbxAiType.SelectedIndex = 2 Then
            minInput = 0 : maxInput = 10
        End If
        ' The same pair fills both halves, e.g. index 0 sends 20, 4, 20, 4. With no selection,
        ' both stay 0.
        byData = BitConverter.GetBytes(maxInput)
        str = ConvByteToAscii(byData)
        byData = BitConverter.GetBytes(minInput)
        str += ConvByteToAscii(byData)
        byData = BitConverter.GetBytes(maxInput)
        str += ConvByteToAscii(byData)
        byData = BitConverter.GetBytes(minInput)
        str += ConvByteToAscii(byData)
        byData = mProtocol.EncodeWREG(255, regAddr, str)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        rtnval = mHwConfig.CurrentChannel.SendMessage(byData)
        If rtnval = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If
        byData = mHwConfig.CurrentChannel.GetByteData()
        str = System.Text.Encoding.ASCII.GetString(byData)
        If str.Contains("REG>OK") Then
            ' Input and output ranges are cached as equal, matching the repeated pair written to
            ' the device.
            bdAnalogs(ai).DataSource.Maximum_Input = maxInput
            bdAnalogs(ai).DataSource.Minimum_Input = minInput
            bdAnalogs(ai).DataSource.Maximum_Output = maxInput
            bdAnalogs(ai).DataSource.Minimum_Output = minInput
            tlsLabel.Text = "Write AI Max-Min completely"
            tmrShowSt.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' type is an Object and is compared late-bound against the enum values and 47. A code that
    ''' matches none leaves the current selection unchanged.
    ''' </summary>
    Public Sub setComboAiType(ByVal type As Object)
        If type = EPhysicalStype.AI_CURRENT_MA Then
            cbxAiType.SelectedIndex = 0
        ElseIf type = EPhysicalStype.AI_VOLTAGE_0_5V Then
            cbxAiType.SelectedIndex = 1
        ElseIf type = 47 Then
            cbxAiType.SelectedIndex = 2
        End If
    End Sub

    ''' <summary>
    ''' Maps list positions to the same codes setComboAiType reads, so the two round-trip for
    ''' indices 0 to 2. With no selection it returns 0.
    ''' </summary>
    Public Function getComboAiType() As Byte
        Dim type As Byte = 0
        If cbxAiType.SelectedIndex = 0 Then
            type = EPhysicalStype.AI_CURRENT_MA
        ElseIf cbxAiType.SelectedIndex = 1 Then
            type = EPhysicalStype.AI_VOLTAGE_0_5V
        ElseIf cbxAiType.SelectedIndex = 2 Then
            type = 47
        End If
        Return type
    End Function

    Private Sub cbxAiType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxAiType.SelectedIndexChanged
        ' Only indices 0 and 1 enable grpCurrVolt, so index 2 and no selection both enable
        ' grpPressure instead.
        If cbxAiType.SelectedIndex = 0 OrElse cbxAiType.SelectedIndex = 1 Then
            grpCurrVolt.Enabled = True
            grpPressure.Enabled = False
        Else
            grpCurrVolt.Enabled = False
            grpPressure.Enabled = True
        End If
    End Sub
End Class
