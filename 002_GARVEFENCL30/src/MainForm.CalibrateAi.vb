' Handles the analog-input calibration controls of the main form: showing stored zero and span
' values per channel, reloading them from the device, and sending ASCII command frames to read raw
' counts or voltages or to trigger a zero-span write. Each command handler builds its frame from
' the selected channel (numChannel minus one) and, for raw and zero-span commands, the gain index.
' It sends the frame through mHwConfig.CurrentChannel with a receive timeout of 1000 and then
' parses the reply text. Displayed values come from the four per-channel BscCalibrateInfo sources
' and BscAiCalInfo, so btnRdAllCal_Click refreshes those sources before copying into the text
' boxes.
Imports System.Text

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region " Main: Calibration - AI Calibration "

    ''' <summary>
    ''' Shows the stored zero and span values for the newly selected channel and enables the control
    ''' group that belongs to it.
    ''' </summary>
    Private Sub numChannel_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles numChannel.ValueChanged
        ' Returns early while the first calibration source has no data, such as before any read;
        ' the cases below read the other sources without a check of their own.
        If (Me.BscCalibrateInfo1.DataSource Is Nothing) Then
            Exit Sub
        End If
        ' A value outside 1 to 4 matches no case and leaves the form unchanged; channels 1 to 3
        ' share grpCh0to2, while channel 4 switches to grpCh3.
        Select Case numChannel.Value
            Case 1
                Me.grpCh0to2.Enabled = True
                Me.grpCh3.Enabled = False
                Me.txtZero100mV.Text = Me.BscCalibrateInfo1.DataSource.Zero_0_100_mV
                Me.txtZero500mV.Text = Me.BscCalibrateInfo1.DataSource.Zero_0_500_mV
                Me.txtZero1V.Text = Me.BscCalibrateInfo1.DataSource.Zero_0_1_Volt
                Me.txtZero2V.Text = Me.BscCalibrateInfo1.DataSource.Zero_0_2_Volt
                Me.txtSpan100mV.Text = Me.BscCalibrateInfo1.DataSource.Span_0_100_mV
                Me.txtSpan500mV.Text = Me.BscCalibrateInfo1.DataSource.Span_0_500_mV
                Me.txtSpan1V.Text = Me.BscCalibrateInfo1.DataSource.Span_0_1_Volt
                Me.txtSpan2V.Text = Me.BscCalibrateInfo1.DataSource.Span_0_2_Volt
            Case 2
                Me.grpCh0to2.Enabled = True
                Me.grpCh3.Enabled = False
                Me.txtZero100mV.Text = Me.BscCalibrateInfo2.DataSource.Zero_0_100_mV
                Me.txtZero500mV.Text = Me.BscCalibrateInfo2.DataSource.Zero_0_500_mV
                Me.txtZero1V.Text = Me.BscCalibrateInfo2.DataSource.Zero_0_1_Volt
                Me.txtZero2V.Text = Me.BscCalibrateInfo2.DataSource.Zero_0_2_Volt
                Me.txtSpan100mV.Text = Me.BscCalibrateInfo2.DataSource.Span_0_100_mV
                Me.txtSpan500mV.Text = Me.BscCalibrateInfo2.DataSource.Span_0_500_mV
                Me.txtSpan1V.Text = Me.BscCalibrateInfo2.DataSource.Span_0_1_Volt
                Me.txtSpan2V.Text = Me.BscCalibrateInfo2.DataSource.Span_0_2_Volt
            Case 3
                Me.grpCh0to2.Enabled = True
                Me.grpCh3.Enabled = False
                Me.txtZero100mV.Text = Me.BscCalibrateInfo3.DataSource.Zero_0_100_mV
                Me.txtZero500mV.Text = Me.BscCalibrateInfo3.DataSource.Zero_0_500_mV
                Me.txtZero1V.Text = Me.BscCalibrateInfo3.DataSource.Zero_0_1_Volt
                Me.txtZero2V.Text = Me.BscCalibrateInfo3.DataSource.Zero_0_2_Volt
                Me.txtSpan100mV.Text = Me.BscCalibrateInfo3.DataSource.Span_0_100_mV
                Me.txtSpan500mV.Text = Me.BscCalibrateInfo3.DataSource.Span_0_500_mV
                Me.txtSpan1V.Text = Me.BscCalibrateInfo3.DataSource.Span_0_1_Volt
                Me.txtSpan2V.Text = Me.BscCalibrateInfo3.DataSource.Span_0_2_Volt
            Case 4
                Me.grpCh0to2.Enabled = False
                Me.grpCh3.Enabled = True
                Me.txtZero100mV.Text = Me.BscCalibrateInfo4.DataSource.Zero_0_100_mV
                Me.txtZero500mV.Text = Me.BscCalibrateInfo4.DataSource.Zero_0_500_mV
                Me.txtZero1V.Text = Me.BscCalibrateInfo4.DataSource.Zero_0_1_Volt
                Me.txtZero2V.Text = Me.BscCalibrateInfo4.DataSource.Zero_0_2_Volt
                Me.txtSpan100mV.Text = Me.BscCalibrateInfo4.DataSource.Span_0_100_mV
                Me.txtSpan500mV.Text = Me.BscCalibrateInfo4.DataSource.Span_0_500_mV
                Me.txtSpan1V.Text = Me.BscCalibrateInfo4.DataSource.Span_0_1_Volt
                Me.txtSpan2V.Text = Me.BscCalibrateInfo4.DataSource.Span_0_2_Volt

                ' Only channel 4 also shows the pressure zero and span, taken from BscAiCalInfo
                ' instead of the per-channel source.
                Me.txtZeroPresur.Text = Me.BscAiCalInfo.DataSource.Zero1_4
                Me.txtSpanPresur.Text = Me.BscAiCalInfo.DataSource.Span1_4
        End Select

    End Sub

    ''' <summary>
    ''' Reloads all calibration values from the device and refreshes every bound source before
    ''' updating the text boxes.
    ''' </summary>
    Private Sub btnRdAllCal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdAllCal.Click
        ' If the ReadCalibrate program fails, the channel's error text is shown and nothing on
        ' screen is refreshed.
        If (Not Me.mHwConfig.DoRegProg("ReadCalibrate", "")) Then
            MsgBox(Me.mHwConfig.CurrentChannel.ErrMessage)
            Exit Sub
        End If

        ' UpdateObjectData runs before the resets so that ResetCurrentItem makes each binding
        ' source re-notify its controls with the newly fetched values, not the old ones.
        Me.mHwConfig.UpdateObjectData()
        Me.BscCalibrateInfo1.ResetCurrentItem()
        Me.BscCalibrateInfo2.ResetCurrentItem()
        Me.BscCalibrateInfo3.ResetCurrentItem()
        Me.BscCalibrateInfo4.ResetCurrentItem()
        Me.BscAiCalInfo.ResetCurrentItem()
        ' The pressure boxes are filled whatever channel is selected, whereas
        ' numChannel_ValueChanged fills them only for channel 4.
        Me.txtSpanPresur.Text = Me.BscAiCalInfo.DataSource.Span1_4
        Me.txtZeroPresur.Text = Me.BscAiCalInfo.DataSource.Zero1_4

        ' Repeats the per-channel copy from numChannel_ValueChanged but leaves the group enable
        ' states as they are.
        Select Case numChannel.Value
            Case 1
                Me.txtZero100mV.Text = Me.BscCalibrateInfo1.DataSource.Zero_0_100_mV
                Me.txtZero500mV.Text = Me.BscCalibrateInfo1.DataSource.Zero_0_500_mV
                Me.txtZero1V.Text = Me.BscCalibrateInfo1.DataSource.Zero_0_1_Volt
                Me.txtZero2V.Text = Me.BscCalibrateInfo1.DataSource.Zero_0_2_Volt
                Me.txtSpan100mV.Text = Me.BscCalibrateInfo1.DataSource.Span_0_100_mV
                Me.txtSpan500mV.Text = Me.BscCalibrateInfo1.DataSource.Span_0_500_mV
                Me.txtSpan1V.Text = Me.BscCalibrateInfo1.DataSource.Span_0_1_Volt
                Me.txtSpan2V.Text = Me.BscCalibrateInfo1.DataSource.Span_0_2_Volt
            Case 2
                Me.txtZero100mV.Text = Me.BscCalibrateInfo2.DataSource.Zero_0_100_mV
                Me.txtZero500mV.Text = Me.BscCalibrateInfo2.DataSource.Zero_0_500_mV
                Me.txtZero1V.Text = Me.BscCalibrateInfo2.DataSource.Zero_0_1_Volt
                Me.txtZero2V.Text = Me.BscCalibrateInfo2.DataSource.Zero_0_2_Volt
                Me.txtSpan100mV.Text = Me.BscCalibrateInfo2.DataSource.Span_0_100_mV
                Me.txtSpan500mV.Text = Me.BscCalibrateInfo2.DataSource.Span_0_500_mV
                Me.txtSpan1V.Text = Me.BscCalibrateInfo2.DataSource.Span_0_1_Volt
                Me.txtSpan2V.Text = Me.BscCalibrateInfo2.DataSource.Span_0_2_Volt
            Case 3
                Me.txtZero100mV.Text = Me.BscCalibrateInfo3.DataSource.Zero_0_100_mV
                Me.txtZero500mV.Text = Me.BscCalibrateInfo3.DataSource.Zero_0_500_mV
                Me.txtZero1V.Text = Me.BscCalibrateInfo3.DataSource.Zero_0_1_Volt
                Me.txtZero2V.Text = Me.BscCalibrateInfo3.DataSource.Zero_0_2_Volt
                Me.txtSpan100mV.Text = Me.BscCalibrateInfo3.DataSource.Span_0_100_mV
                Me.txtSpan500mV.Text = Me.BscCalibrateInfo3.DataSource.Span_0_500_mV
                Me.txtSpan1V.Text = Me.BscCalibrateInfo3.DataSource.Span_0_1_Volt
                Me.txtSpan2V.Text = Me.BscCalibrateInfo3.DataSource.Span_0_2_Volt
            Case 4
                Me.txtZero100mV.Text = Me.BscCalibrateInfo4.DataSource.Zero_0_100_mV
                Me.txtZero500mV.Text = Me.BscCalibrateInfo4.DataSource.Zero_0_500_mV
                Me.txtZero1V.Text = Me.BscCalibrateInfo4.DataSource.Zero_0_1_Volt
                Me.txtZero2V.Text = Me.BscCalibrateInfo4.DataSource.Zero_0_2_Volt
                Me.txtSpan100mV.Text = Me.BscCalibrateInfo4.DataSource.Span_0_100_mV
                Me.txtSpan500mV.Text = Me.BscCalibrateInfo4.DataSource.Span_0_500_mV
                Me.txtSpan1V.Text = Me.BscCalibrateInfo4.DataSource.Span_0_1_Volt
                Me.txtSpan2V.Text = Me.BscCalibrateInfo4.DataSource.Span_0_2_Volt
        End Select

    End Sub

    ''' <summary>
    ''' Asks the device for the minimum raw count of the selected channel at the selected gain and
    ''' shows it in txtMinRaw.
    ''' </summary>
    Private Sub btnRdMinRaw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdMinRaw.Click
        ' The gain is required because its index is part of the frame.
        If (Me.cbxGain.Text = "") Then
            MsgBox("Please select gain before value")
            Exit Sub
        End If
        ' Worked example: numChannel 3 gives byte 2. CShort widens it, GetBytes returns two bytes,
        ' and the resize keeps the first, which is the value byte on a little-endian machine, so
        ' the channel travels as one zero-based byte.
        Dim byteData() As Byte = BitConverter.GetBytes(CShort(CByte(CByte(numChannel.Value) - 1)))
        Array.Resize(byteData, 1)
        Dim rtnMessage() As Byte
        Dim asciiCh As String = ConvByteToAscii(byteData)
        ' SelectedIndex is an Integer, so GetBytes yields four bytes and the resize keeps only the
        ' first; an index above 255 would lose its upper bits.
        byteData = BitConverter.GetBytes(Me.cbxGain.SelectedIndex)
        Array.Resize(byteData, 1)
        asciiCh = asciiCh + ConvByteToAscii(byteData)

        ' Frame order is prefix, channel, gain, then "00" to select the minimum (btnRdMaxRaw sends
        ' "01"), closed by a carriage return.
        byteData = Encoding.ASCII.GetBytes("#FFRDRW" + asciiCh + "00" + vbCr)

        Me.mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        ' A False result aborts with the channel error; on True the reply is fetched with
        ' GetByteData.
        If (Not Me.mHwConfig.CurrentChannel.SendMessage(byteData)) Then
            MsgBox(Me.mHwConfig.CurrentChannel.ErrMessage)
            Exit Sub
        End If

        rtnMessage = Me.mHwConfig.CurrentChannel.GetByteData()
        asciiCh = Encoding.ASCII.GetString(rtnMessage)

        ' The value is cut from the whole reply at offset 5. This lines up only when the reply
        ' begins with the five-character "RDRW>" marker, and a reply without the marker leaves
        ' txtMinRaw with its old text.
        If asciiCh.Contains("RDRW>") Then
            'change string to byte
            byteData = ConvValueAsciiToByte(asciiCh.Substring(5, 4), 4)
            ' Four reply characters become bytes, and ToInt16 reads a signed 16-bit value from the
            ' first two, so a count above 32767 shows as negative; the Integer reaches Text
            ' through implicit conversion.
            Dim rtnValue As Integer = BitConverter.ToInt16(byteData, 0)
            'after get data -> reponse to user
            Me.txtMinRaw.Text = rtnValue
        End If
    End Sub

    ''' <summary>
    ''' Same exchange as btnRdMinRaw_Click except for the "01" selector and the target box
    ''' txtMaxRaw.
    ''' </summary>
    Private Sub btnRdMaxRaw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdMaxRaw.Click
        If (Me.cbxGain.Text = "") Then
            MsgBox("Please select gain before value")
            Exit Sub
        End If
        Dim byteData() As Byte = BitConverter.GetBytes(CShort(CByte(CByte(numChannel.Value) - 1)))
        Array.Resize(byteData, 1)
        Dim rtnMessage() As Byte
        Dim asciiCh As String = ConvByteToAscii(byteData)
        byteData = BitConverter.GetBytes(Me.cbxGain.SelectedIndex)
        Array.Resize(byteData, 1)
        asciiCh = asciiCh + ConvByteToAscii(byteData)

        byteData = Encoding.ASCII.GetBytes("#FFRDRW" + asciiCh + "01" + vbCr)

        Me.mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If (Not Me.mHwConfig.CurrentChannel.SendMessage(byteData)) Then
            MsgBox(Me.mHwConfig.CurrentChannel.ErrMessage)
            Exit Sub
        End If

        rtnMessage = Me.mHwConfig.CurrentChannel.GetByteData()
        asciiCh = Encoding.ASCII.GetString(rtnMessage)

        If asciiCh.Contains("RDRW>") Then
            'change string to byte
            byteData = ConvValueAsciiToByte(asciiCh.Substring(5, 4), 4)
            Dim rtnValue As Integer = BitConverter.ToInt16(byteData, 0)
            'after get data -> reponse to user
            Me.txtMaxRaw.Text = rtnValue
        End If
    End Sub

    ''' <summary>
    ''' Sends the zero-span command for the selected channel and gain and reports success only.
    ''' </summary>
    Private Sub btnCalZeSp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCalZeSp.Click
        ' Unlike the raw readers, which test Text, this handler tests SelectedIndex, so an actual
        ' list item has to be selected.
        If (Me.cbxGain.SelectedIndex < 0) Then
            MsgBox("Please select gain before value")
            Exit Sub
        End If
        Dim byteData() As Byte = BitConverter.GetBytes(CShort(CByte(CByte(numChannel.Value) - 1)))
        Array.Resize(byteData, 1)
        Dim asciiCh As String = ConvByteToAscii(byteData)
        byteData = BitConverter.GetBytes(Me.cbxGain.SelectedIndex)
        Array.Resize(byteData, 1)
        asciiCh = asciiCh + ConvByteToAscii(byteData)

        ' The frame carries only channel and gain, with no selector suffix.
        byteData = Encoding.ASCII.GetBytes("#FFZESP" + asciiCh + vbCr)

        Me.mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If (Not Me.mHwConfig.CurrentChannel.SendMessage(byteData)) Then
            MsgBox(Me.mHwConfig.CurrentChannel.ErrMessage)
            Exit Sub
        End If

        byteData = Me.mHwConfig.CurrentChannel.GetByteData()
        asciiCh = Encoding.ASCII.GetString(byteData)
        ' Only a reply containing "ZESP>OK" produces feedback; any other reply ends the handler
        ' silently.
        If asciiCh.Contains("ZESP>OK") Then
            MsgBox("Write zero-span comepletely")
        End If
    End Sub

    ''' <summary>
    ''' Reads the minimum voltage of the selected channel; no gain is needed, so the combo box is
    ''' not checked.
    ''' </summary>
    Private Sub btnRdMinVolt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdMinVolt.Click
        Dim byteData() As Byte = BitConverter.GetBytes(CShort(CByte(CByte(numChannel.Value) - 1)))
        Array.Resize(byteData, 1)
        Dim rtnMessage() As Byte
        Dim asciiCh As String = ConvByteToAscii(byteData)

        ' "0000" selects the minimum reading, and btnRdMaxVolt sends "0001".
        byteData = Encoding.ASCII.GetBytes("#FFRDVT" + asciiCh + "0000" + vbCr)

        Me.mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If (Not Me.mHwConfig.CurrentChannel.SendMessage(byteData)) Then
            MsgBox(Me.mHwConfig.CurrentChannel.ErrMessage)
            Exit Sub
        End If

        rtnMessage = Me.mHwConfig.CurrentChannel.GetByteData()
        asciiCh = Encoding.ASCII.GetString(rtnMessage)

        If asciiCh.Contains("RDVT>") Then
            'change string to byte
            byteData = ConvValueAsciiToByte(asciiCh.Substring(5, 8), 8)
            ' Eight reply characters after the "RDVT>" marker become bytes, and ToSingle reads a
            ' 32-bit float from the first four of them.
            Dim rtnValue As Single = BitConverter.ToSingle(byteData, 0)
            'after get data -> reponse to user
            Me.txtMinVolt.Text = rtnValue
        End If
    End Sub

    ''' <summary>
    ''' Same exchange as btnRdMinVolt_Click except for the "0001" selector and the target box
    ''' txtMaxVolt.
    ''' </summary>
    Private Sub btnRdMaxVolt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRdMaxVolt.Click
        Dim byteData() As Byte = BitConverter.GetBytes(CShort(CByte(CByte(numChannel.Value) - 1)))
        Array.Resize(byteData, 1)
        Dim rtnMessage() As Byte
        Dim asciiCh As String = ConvByteToAscii(byteData)

        byteData = Encoding.ASCII.GetBytes("#FFRDVT" + asciiCh + "0001" + vbCr)

        Me.mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If (Not Me.mHwConfig.CurrentChannel.SendMessage(byteData)) Then
            MsgBox(Me.mHwConfig.CurrentChannel.ErrMessage)
            Exit Sub
        End If

        rtnMessage = Me.mHwConfig.CurrentChannel.GetByteData()
        asciiCh = Encoding.ASCII.GetString(rtnMessage)

        ' Parsing matches btnRdMinVolt_Click, and a reply without the marker leaves txtMaxVolt
        ' unchanged.
        If asciiCh.Contains("RDVT>") Then
            'change string to byte
            byteData = ConvValueAsciiToByte(asciiCh.Substring(5, 8), 8)
            Dim rtnValue As Single = BitConverter.ToSingle(byteData, 0)
            'after get data -> reponse to user
            Me.txtMaxVolt.Text = rtnValue
        End If
    End Sub

#End Region

End Class
