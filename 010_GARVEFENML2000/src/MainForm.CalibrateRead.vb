' Event handlers on the main form that talk to a device over the channel in
' mHwConfig.CurrentChannel. The command handlers each send an ASCII command made of "#FF", a code
' and a carriage return, then read the reply with GetByteData and look for a marker text in it.
' They switch calibration access, write and save a serial number, and read a raw minimum or
' maximum for one channel at one gain. The calibration handlers keep per-channel objects in
' mCalInfo, mExtCalInfo and mHivCal, where index 0 to 3 matches numChannel 1 to 4, and copy the
' selected channel into the form's text boxes. numChannel_ValueChanged only copies what the
' binding sources already hold, while btnRdAllCal runs DoRegProg and UpdateObjectData before it
' reloads those sources.
Imports MELVANEX
Imports System.Drawing.Printing

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends a set command with flag 1 when the caption reads "Access" and flag 0 otherwise, then
    ''' queries the state. The reply to that query, not the request, decides the caption and whether
    ''' grpCal is enabled.
    ''' </summary>
    Private Sub btnAccess_Click(sender As System.Object, e As System.EventArgs) Handles btnAccess.Click
        Dim lData1 As Byte(), lAsData As String
        Dim Buf As Byte()
        ' mSystem is read again here so that Model_Name can title the message boxes.
        mSystem = BscSystemInfo.DataSource
        ' A missing channel and a disconnected channel both end the handler before anything is
        ' sent.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        Else
            If Not mHwConfig.CurrentChannel.Connected Then
                MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
                Exit Sub
            End If
        End If
        If btnAccess.Text = "Access" Then
            ' BitConverter.GetBytes on an Integer returns four bytes, so the flag passed to
            ' ConvByteToAscii is four bytes long: 1 becomes 01 00 00 00 on a little-endian host.
            lData1 = BitConverter.GetBytes(1)
        Else
            lData1 = BitConverter.GetBytes(0)
        End If

        lAsData = ConvByteToAscii(lData1)
        Buf = System.Text.Encoding.ASCII.GetBytes("#FFSTCL" & lAsData & vbCr)
        ' The timeout is set again before each SendMessage, and the reply is read separately with
        ' GetByteData.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(Buf) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If

        ' The reply to the set command is read and converted, but its text is never inspected.
        ' Success is judged only from the query that follows.
        Dim RdData() As Byte = mHwConfig.CurrentChannel.GetByteData
        lAsData = System.Text.Encoding.ASCII.GetString(RdData)

        Buf = System.Text.Encoding.ASCII.GetBytes("#FFGTCL" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(Buf) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If


        RdData = mHwConfig.CurrentChannel.GetByteData
        lAsData = System.Text.Encoding.ASCII.GetString(RdData)
        ' Only a reply containing GTCL>00 or GTCL>01 changes the UI. Any other reply leaves the
        ' caption and grpCal as they were, so pressing the button again sends the same flag.
        If lAsData.Contains("GTCL>00") Then
            btnAccess.Text = "Access"
            grpCal.Enabled = False
        ElseIf lAsData.Contains("GTCL>01") Then
            btnAccess.Text = "Release"
            grpCal.Enabled = True
        Else
            Exit Sub
        End If


    End Sub


    ''' <summary>
    ''' Writes the serial text, then sends a save command. The user is told to reconnect and reset
    ''' only when the save reply contains SVCR&gt;OK.
    ''' </summary>
    Private Sub btnWrSerial_Click(sender As System.Object, e As System.EventArgs) Handles btnWrSerial.Click
        Dim lAsData As String
        Dim Buf As Byte()
        mSystem = BscSystemInfo.DataSource
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        Else
            If Not mHwConfig.CurrentChannel.Connected Then
                MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
                Exit Sub
            End If
        End If
        ' The check counts characters only, so any eight characters pass and are sent as ASCII
        ' unchanged.
        If txtWrSerial.Text.Length <> 8 Then
            MessageBox.Show("Please complete 8 digits", mSystem.Model_Name)
            Exit Sub
        Else
            ' Answering No ends the handler with nothing sent to the device.
            If MessageBox.Show("Do you want to write serial number?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Exit Sub
            Else
                Buf = System.Text.Encoding.ASCII.GetBytes("#FFWSER" & txtWrSerial.Text & vbCr)
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                If Not mHwConfig.CurrentChannel.SendMessage(Buf) Then
                    MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
                    Exit Sub
                End If
                ' The reply to the write is read but not checked. Only the save reply decides the
                ' outcome, and a reply without SVCR>OK ends the handler with no message.
                Dim RdData() As Byte = mHwConfig.CurrentChannel.GetByteData
                lAsData = System.Text.Encoding.ASCII.GetString(RdData)

                Buf = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" & vbCr)
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                If Not mHwConfig.CurrentChannel.SendMessage(Buf) Then
                    MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
                    Exit Sub
                End If

                RdData = mHwConfig.CurrentChannel.GetByteData
                lAsData = System.Text.Encoding.ASCII.GetString(RdData)
                If lAsData.Contains("SVCR>OK") Then
                    MessageBox.Show("Write serial number completely, Please disconnect USB, and then reset module", mSystem.Model_Name)
                Else
                    Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen channel's stored values into the shared zero, span, current and resistor
    ''' boxes. The numChannel values 1 to 4 select index 0 to 3 of the three arrays.
    ''' </summary>
    Private Sub numChannel_ValueChanged(sender As Object, e As System.EventArgs) Handles numChannel.ValueChanged
        ' Nothing is copied until BscCalibrateInfo1 has a data source.
        If BscCalibrateInfo1.DataSource Is Nothing Then
            Exit Sub
        End If
        If numChannel.Value = 1 Then
            ' mSystem is not read again here, so the model check uses whatever a handler last
            ' stored. On model ML2100, channels 1 and 3 select gain index 2 and enable grpVolt,
            ' while channels 2 and 4 select index 0 and disable it.
            If mSystem.Model_Name = "ML2100" Then
                cbxGain.SelectedIndex = 2
                grpVolt.Enabled = True
            End If

            ' Each branch takes the channel's objects from its binding sources before reading
            ' them, so the boxes show what the sources hold now rather than an older array entry.
            mCalInfo(0) = bdAiCals(0).DataSource
            mExtCalInfo(0) = bdExtCals(0).DataSource
            mHivCal(0) = bdHivCals(0).DataSource
            ' All four branches leave grpCh3 disabled.
            grpCh0to2.Enabled = True : grpCh3.Enabled = False
            ' The 5V, 10V and 30V boxes are filled from mHivCal, as btnRdAllCal does.
            txtZero100mV.Text = mCalInfo(0).Zero_0_100_mV
            txtZero500mV.Text = mCalInfo(0).Zero_0_500_mV
            txtZero1V.Text = mCalInfo(0).Zero_0_1_Volt
            txtZero2V.Text = mCalInfo(0).Zero_0_2_Volt
            txtZero5V.Text = mHivCal(0).Zero1
            txtZero10V.Text = mHivCal(0).Zero2
            txtZero30V.Text = mHivCal(0).Zero3
            txtZeroOther.Text = mExtCalInfo(0).Zero
            txtSpan100mV.Text = mCalInfo(0).Span_0_100_mV
            txtSpan500mV.Text = mCalInfo(0).Span_0_500_mV
            txtSpan1V.Text = mCalInfo(0).Span_0_1_Volt
            txtSpan2V.Text = mCalInfo(0).Span_0_2_Volt
            txtSpan5V.Text = mHivCal(0).Span1
            txtSpan10V.Text = mHivCal(0).Span2
            txtSpan30V.Text = mHivCal(0).Span3
            txtSpanOther.Text = mExtCalInfo(0).Span
            txtCurrExe.Text = mExtCalInfo(0).Current_Execute
            txtResOffset.Text = mExtCalInfo(0).Resistor_Offset
        ElseIf numChannel.Value = 2 Then
            If mSystem.Model_Name = "ML2100" Then
                cbxGain.SelectedIndex = 0
                grpVolt.Enabled = False
            End If
            mCalInfo(1) = bdAiCals(1).DataSource
            mExtCalInfo(1) = bdExtCals(1).DataSource
            mHivCal(1) = bdHivCals(1).DataSource
            grpCh0to2.Enabled = True : grpCh3.Enabled = False
            txtZero100mV.Text = mCalInfo(1).Zero_0_100_mV
            txtZero500mV.Text = mCalInfo(1).Zero_0_500_mV
            txtZero1V.Text = mCalInfo(1).Zero_0_1_Volt
            txtZero2V.Text = mCalInfo(1).Zero_0_2_Volt
            txtZero5V.Text = mHivCal(1).Zero1
            txtZero10V.Text = mHivCal(1).Zero2
            txtZero30V.Text = mHivCal(1).Zero3
            txtZeroOther.Text = mExtCalInfo(1).Zero
            txtSpan100mV.Text = mCalInfo(1).Span_0_100_mV
            txtSpan500mV.Text = mCalInfo(1).Span_0_500_mV
            txtSpan1V.Text = mCalInfo(1).Span_0_1_Volt
            txtSpan2V.Text = mCalInfo(1).Span_0_2_Volt
            txtSpan5V.Text = mHivCal(1).Span1
            txtSpan10V.Text = mHivCal(1).Span2
            txtSpan30V.Text = mHivCal(1).Span3
            txtSpanOther.Text = mExtCalInfo(1).Span
            txtCurrExe.Text = mExtCalInfo(1).Current_Execute
            txtResOffset.Text = mExtCalInfo(1).Resistor_Offset
        ElseIf numChannel.Value = 3 Then
            If mSystem.Model_Name = "ML2100" Then
                cbxGain.SelectedIndex = 2
                grpVolt.Enabled = True
            End If
            mCalInfo(2) = bdAiCals(2).DataSource
            mExtCalInfo(2) = bdExtCals(2).DataSource
            mHivCal(2) = bdHivCals(2).DataSource
            grpCh0to2.Enabled = True : grpCh3.Enabled = False
            txtZero100mV.Text = mCalInfo(2).Zero_0_100_mV
            txtZero500mV.Text = mCalInfo(2).Zero_0_500_mV
            txtZero1V.Text = mCalInfo(2).Zero_0_1_Volt
            txtZero2V.Text = mCalInfo(2).Zero_0_2_Volt
            txtZero5V.Text = mHivCal(2).Zero1
            txtZero10V.Text = mHivCal(2).Zero2
            txtZero30V.Text = mHivCal(2).Zero3
            txtZeroOther.Text = mExtCalInfo(2).Zero
            txtSpan100mV.Text = mCalInfo(2).Span_0_100_mV
            txtSpan500mV.Text = mCalInfo(2).Span_0_500_mV
            txtSpan1V.Text = mCalInfo(2).Span_0_1_Volt
            txtSpan2V.Text = mCalInfo(2).Span_0_2_Volt
            txtSpan5V.Text = mHivCal(2).Span1
            txtSpan10V.Text = mHivCal(2).Span2
            txtSpan30V.Text = mHivCal(2).Span3
            txtSpanOther.Text = mExtCalInfo(2).Span
            txtCurrExe.Text = mExtCalInfo(2).Current_Execute
            txtResOffset.Text = mExtCalInfo(2).Resistor_Offset
        ElseIf numChannel.Value = 4 Then
            If mSystem.Model_Name = "ML2100" Then
                cbxGain.SelectedIndex = 0
                grpVolt.Enabled = False
            End If
            mCalInfo(3) = bdAiCals(3).DataSource
            mExtCalInfo(3) = bdExtCals(3).DataSource
            mHivCal(3) = bdHivCals(3).DataSource
            grpCh0to2.Enabled = True : grpCh3.Enabled = False
            txtZero100mV.Text = mCalInfo(3).Zero_0_100_mV
            txtZero500mV.Text = mCalInfo(3).Zero_0_500_mV
            txtZero1V.Text = mCalInfo(3).Zero_0_1_Volt
            txtZero2V.Text = mCalInfo(3).Zero_0_2_Volt
            txtZero5V.Text = mHivCal(3).Zero1
            txtZero10V.Text = mHivCal(3).Zero2
            txtZero30V.Text = mHivCal(3).Zero3
            txtZeroOther.Text = mExtCalInfo(3).Zero
            txtSpan100mV.Text = mCalInfo(3).Span_0_100_mV
            txtSpan500mV.Text = mCalInfo(3).Span_0_500_mV
            txtSpan1V.Text = mCalInfo(3).Span_0_1_Volt
            txtSpan2V.Text = mCalInfo(3).Span_0_2_Volt
            txtSpan5V.Text = mHivCal(3).Span1
            txtSpan10V.Text = mHivCal(3).Span2
            txtSpan30V.Text = mHivCal(3).Span3
            txtSpanOther.Text = mExtCalInfo(3).Span
            txtCurrExe.Text = mExtCalInfo(3).Current_Execute
            txtResOffset.Text = mExtCalInfo(3).Resistor_Offset

        Else
            ' Any other value leaves the boxes showing the previous channel's numbers.
            Exit Sub
        End If
    End Sub
    

    ''' <summary>
    ''' Runs two DoRegProg steps and refreshes the object data and every binding source. It then
    ''' reloads all three arrays for all four channels and fills the boxes for the channel currently
    ''' shown.
    ''' </summary>
    Private Sub btnRdAllCal_Click(sender As System.Object, e As System.EventArgs) Handles btnRdAllCal.Click
        mSystem = BscSystemInfo.DataSource
        ' No connection check comes first, unlike the command handlers. A failure is reported
        ' through the channel's ErrMessage, and if the first step fails the second is not
        ' attempted.
        If Not mHwConfig.DoRegProg("ReadCalibrate", "") Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If
        If Not mHwConfig.DoRegProg("ReadExtCal", "") Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If

        ' UpdateObjectData runs before the sources are reset, so the reset and the DataSource
        ' reads after it see its result.
        mHwConfig.UpdateObjectData()

        ' ResetCurrentItem is called on each source, BscAiCalInfo included, so controls bound to
        ' them redraw their current item.
        bdAiCals(0).ResetCurrentItem()
        bdAiCals(1).ResetCurrentItem()
        bdAiCals(2).ResetCurrentItem()
        bdAiCals(3).ResetCurrentItem()
        BscAiCalInfo.ResetCurrentItem()
        bdExtCals(0).ResetCurrentItem()
        bdExtCals(1).ResetCurrentItem()
        bdExtCals(2).ResetCurrentItem()
        bdExtCals(3).ResetCurrentItem()
        bdHivCals(0).ResetCurrentItem()
        bdHivCals(1).ResetCurrentItem()
        bdHivCals(2).ResetCurrentItem()
        bdHivCals(3).ResetCurrentItem()
        ' The arrays are reassigned after the reset for every channel, not only the selected one.
        ' A later change of numChannel reads the sources again anyway.
        mCalInfo(0) = bdAiCals(0).DataSource
        mCalInfo(1) = bdAiCals(1).DataSource
        mCalInfo(2) = bdAiCals(2).DataSource
        mCalInfo(3) = bdAiCals(3).DataSource
        mExtCalInfo(0) = bdExtCals(0).DataSource
        mExtCalInfo(1) = bdExtCals(1).DataSource
        mExtCalInfo(2) = bdExtCals(2).DataSource
        mExtCalInfo(3) = bdExtCals(3).DataSource
        mHivCal(0) = bdHivCals(0).DataSource
        mHivCal(1) = bdHivCals(1).DataSource
        mHivCal(2) = bdHivCals(2).DataSource
        mHivCal(3) = bdHivCals(3).DataSource

        ' The pressure boxes come from BscAiCalInfo and are filled once, whatever channel is
        ' selected.
        txtSpanPresur.Text = BscAiCalInfo.DataSource.Span1_4
        txtZeroPresur.Text = BscAiCalInfo.DataSource.Zero1_4

        ' As in numChannel_ValueChanged, the 5V, 10V and 30V boxes are filled from mHivCal.
        If numChannel.Value = 1 Then

            txtZero100mV.Text = mCalInfo(0).Zero_0_100_mV
            txtZero500mV.Text = mCalInfo(0).Zero_0_500_mV
            txtZero1V.Text = mCalInfo(0).Zero_0_1_Volt
            txtZero2V.Text = mCalInfo(0).Zero_0_2_Volt
            txtZero5V.Text = mHivCal(0).Zero1
            txtZero10V.Text = mHivCal(0).Zero2
            txtZero30V.Text = mHivCal(0).Zero3
            txtZeroOther.Text = mExtCalInfo(0).Zero
            txtSpan100mV.Text = mCalInfo(0).Span_0_100_mV
            txtSpan500mV.Text = mCalInfo(0).Span_0_500_mV
            txtSpan1V.Text = mCalInfo(0).Span_0_1_Volt
            txtSpan2V.Text = mCalInfo(0).Span_0_2_Volt
            txtSpan5V.Text = mHivCal(0).Span1
            txtSpan10V.Text = mHivCal(0).Span2
            txtSpan30V.Text = mHivCal(0).Span3
            txtSpanOther.Text = mExtCalInfo(0).Span
            txtCurrExe.Text = mExtCalInfo(0).Current_Execute
            txtResOffset.Text = mExtCalInfo(0).Resistor_Offset
        ElseIf numChannel.Value = 2 Then
            
            txtZero100mV.Text = mCalInfo(1).Zero_0_100_mV
            txtZero500mV.Text = mCalInfo(1).Zero_0_500_mV
            txtZero1V.Text = mCalInfo(1).Zero_0_1_Volt
            txtZero2V.Text = mCalInfo(1).Zero_0_2_Volt
            txtZero5V.Text = mHivCal(1).Zero1
            txtZero10V.Text = mHivCal(1).Zero2
            txtZero30V.Text = mHivCal(1).Zero3
            txtZeroOther.Text = mExtCalInfo(1).Zero
            txtSpan100mV.Text = mCalInfo(1).Span_0_100_mV
            txtSpan500mV.Text = mCalInfo(1).Span_0_500_mV
            txtSpan1V.Text = mCalInfo(1).Span_0_1_Volt
            txtSpan2V.Text = mCalInfo(1).Span_0_2_Volt
            txtSpan5V.Text = mHivCal(1).Span1
            txtSpan10V.Text = mHivCal(1).Span2
            txtSpan30V.Text = mHivCal(1).Span3
            txtSpanOther.Text = mExtCalInfo(1).Span
            txtCurrExe.Text = mExtCalInfo(1).Current_Execute
            txtResOffset.Text = mExtCalInfo(1).Resistor_Offset
        ElseIf numChannel.Value = 3 Then
            
            txtZero100mV.Text = mCalInfo(2).Zero_0_100_mV
            txtZero500mV.Text = mCalInfo(2).Zero_0_500_mV
            txtZero1V.Text = mCalInfo(2).Zero_0_1_Volt
            txtZero2V.Text = mCalInfo(2).Zero_0_2_Volt
            txtZero5V.Text = mHivCal(2).Zero1
            txtZero10V.Text = mHivCal(2).Zero2
            txtZero30V.Text = mHivCal(2).Zero3
            txtZeroOther.Text = mExtCalInfo(2).Zero
            txtSpan100mV.Text = mCalInfo(2).Span_0_100_mV
            txtSpan500mV.Text = mCalInfo(2).Span_0_500_mV
            txtSpan1V.Text = mCalInfo(2).Span_0_1_Volt
            txtSpan2V.Text = mCalInfo(2).Span_0_2_Volt
            txtSpan5V.Text = mHivCal(2).Span1
            txtSpan10V.Text = mHivCal(2).Span2
            txtSpan30V.Text = mHivCal(2).Span3
            txtSpanOther.Text = mExtCalInfo(2).Span
            txtCurrExe.Text = mExtCalInfo(2).Current_Execute
            txtResOffset.Text = mExtCalInfo(2).Resistor_Offset
        ElseIf numChannel.Value = 4 Then
            
            txtZero100mV.Text = mCalInfo(3).Zero_0_100_mV
            txtZero500mV.Text = mCalInfo(3).Zero_0_500_mV
            txtZero1V.Text = mCalInfo(3).Zero_0_1_Volt
            txtZero2V.Text = mCalInfo(3).Zero_0_2_Volt
            txtZero5V.Text = mHivCal(3).Zero1
            txtZero10V.Text = mHivCal(3).Zero2
            txtZero30V.Text = mHivCal(3).Zero3
            txtZeroOther.Text = mExtCalInfo(3).Zero
            txtSpan100mV.Text = mCalInfo(3).Span_0_100_mV
            txtSpan500mV.Text = mCalInfo(3).Span_0_500_mV
            txtSpan1V.Text = mCalInfo(3).Span_0_1_Volt
            txtSpan2V.Text = mCalInfo(3).Span_0_2_Volt
            txtSpan5V.Text = mHivCal(3).Span1
            txtSpan10V.Text = mHivCal(3).Span2
            txtSpan30V.Text = mHivCal(3).Span3
            txtSpanOther.Text = mExtCalInfo(3).Span
            txtCurrExe.Text = mExtCalInfo(3).Current_Execute
            txtResOffset.Text = mExtCalInfo(3).Resistor_Offset
        
        Else
            ' For a value outside 1 to 4, the arrays and pressure boxes are already updated and
            ' only the channel boxes keep their old text.
            Exit Sub
        End If
    End Sub


    ''' <summary>
    ''' Requests the raw minimum reading for the chosen channel at the chosen gain. btnRdMaxRaw
    ''' builds the same command and differs only in the last field and the target box, so changes to
    ''' framing or parsing belong in both.
    ''' </summary>
    Private Sub btnRdMinRaw_Click(sender As System.Object, e As System.EventArgs) Handles btnRdMinRaw.Click
        Dim lData1 As Byte()
        Dim lAsData As String        
        Dim lNum As Int16

        mSystem = BscSystemInfo.DataSource
        If mHwConfig.CurrentChannel Is Nothing OrElse Not mHwConfig.CurrentChannel.Connected Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If
        ' The check is on Text rather than SelectedIndex, so the request stops whenever the gain
        ' box shows nothing.
        If cbxGain.Text = "" Then
            MessageBox.Show("Please select gain before value", mSystem.Model_Name)
            Exit Sub
        End If
        ' Channel numbers 1 to 4 become 0 to 3. Array.Resize keeps only the first byte, which is
        ' the low byte on a little-endian host, so channel 3 is sent as the single byte 2.
        lData1 = BitConverter.GetBytes(CByte(CByte(numChannel.Value) - 1))
        Array.Resize(lData1, 1)
        lAsData = ConvByteToAscii(lData1)
        ' SelectedIndex is an Integer, and GetBytes returns four bytes. Trimming to one keeps the
        ' low byte, so index 2 becomes the byte 02.
        lData1 = BitConverter.GetBytes(cbxGain.SelectedIndex)
        Array.Resize(lData1, 1)
        lAsData = lAsData & ConvByteToAscii(lData1)

        ' The command carries the channel, the gain and then "00", which asks for the minimum.
        Dim Buf As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFRDRW" & lAsData & "00" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(Buf) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If

        Dim RdData() As Byte = mHwConfig.CurrentChannel.GetByteData
        lAsData = System.Text.Encoding.ASCII.GetString(RdData)
        ' Substring(5, 4) counts from the start of the whole reply. It takes the four characters
        ' after the marker only when the reply begins with RDRW>, and a reply shorter than nine
        ' characters makes Substring throw.
        If lAsData.Contains("RDRW>") Then
            lData1 = ConvValueAsciiToByte(lAsData.Substring(5, 4), 4)
            ' Only the first two bytes returned by ConvValueAsciiToByte form the Int16, which is
            ' shown as text. When the marker is absent, txtMinRaw keeps its previous value.
            lNum = BitConverter.ToInt16(lData1, 0)
            txtMinRaw.Text = lNum
        End If

    End Sub

    ''' <summary>
    ''' Same request as btnRdMinRaw, with "01" in the last field and the result written to
    ''' txtMaxRaw.
    ''' </summary>
    Private Sub btnRdMaxRaw_Click(sender As System.Object, e As System.EventArgs) Handles btnRdMaxRaw.Click
        Dim lData1 As Byte()
        Dim lAsData As String
        Dim lNum As Int16

        mSystem = BscSystemInfo.DataSource
        If mHwConfig.CurrentChannel Is Nothing OrElse Not mHwConfig.CurrentChannel.Connected Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If
        If cbxGain.Text = "" Then
            MessageBox.Show("Please select gain before value", mSystem.Model_Name)
            Exit Sub
        End If
        ' Same channel mapping as the minimum request: channel 1 goes out as byte 0 and channel 4
        ' as byte 3.
        lData1 = BitConverter.GetBytes(CByte(CByte(numChannel.Value) - 1))
        Array.Resize(lData1, 1)
        lAsData = ConvByteToAscii(lData1)
        lData1 = BitConverter.GetBytes(cbxGain.SelectedIndex)
        Array.Resize(lData1, 1)
        lAsData = lAsData & ConvByteToAscii(lData1)

        ' The last field "01" asks for the maximum.
        Dim Buf As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFRDRW" & lAsData & "01" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(Buf) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If

        Dim RdData() As Byte = mHwConfig.CurrentChannel.GetByteData
        lAsData = System.Text.Encoding.ASCII.GetString(RdData)
        ' As in the minimum handler, the four characters are taken at offset 5 of the whole reply.
        ' When the marker is absent, txtMaxRaw is left unchanged.
        If lAsData.Contains("RDRW>") Then
            lData1 = ConvValueAsciiToByte(lAsData.Substring(5, 4), 4)
            lNum = BitConverter.ToInt16(lData1, 0)
            txtMaxRaw.Text = lNum
        End If

    End Sub

End Class
