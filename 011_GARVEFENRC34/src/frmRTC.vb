' Lets the user view and set a connected module's real-time clock by exchanging ASCII frames over
' the hardware object's current channel. The RC34 property must be assigned before the form loads,
' because the setter caches the system-info record and Load dereferences the hardware object. On
' load, and on each timer tick while the timer's Tag holds READY, Read_Time polls the module and
' shows its time in dtModule beside the computer clock in dtComputer. The two write buttons pack a
' date into an eight-byte hex record and send it. They stop the timer during the exchange and
' restart it in Finally.
#Region "Imports"
Imports MELVANEX
Imports MELVANEX.bpGarveFen
Imports MELVANEX.ConvertUtility
Imports MELVANEX.ModelConfig
Imports GARVEFEN.RC34.RC34
Imports System.Text
#End Region

Public Class frmRTC

    Private mGarveFen As bpGarveFen
    Private mModelConfig As ModelConfig

    Private WithEvents mHwConfig As RC34
    ''' <summary>
    ''' System-info record taken from the binding source's DataSource. It supplies the MAC address
    ''' for frame headers and the model name used as the message-box caption.
    ''' </summary>
    Private mSystem As bcSystemInfo

    ''' <summary>
    ''' Only stores the two references, and it always returns True.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As bpGarveFen, ByVal xModelConfig As ModelConfig) As Boolean

        mGarveFen = xGarvefen
        mModelConfig = xModelConfig

        Return True
    End Function

    ''' <summary>
    ''' Assigning a new hardware object refreshes its system-info binding and recaches mSystem, so
    ''' callers must set this before the form is shown.
    ''' </summary>
    Public Property RC34 As RC34
        Get
            Return mHwConfig
        End Get
        Set(ByVal value As RC34)

            mHwConfig = value
            RefreshAllBindingSource()
            GetFromNonBindingData()
        End Set
    End Property

    Private Sub RefreshAllBindingSource()
        ' Makes controls bound to the current system-info item re-read its values.
        mHwConfig.MainDisp.BscSystemInfo.ResetCurrentItem()
    End Sub

    Private Sub GetFromNonBindingData()
        mSystem = CType(mHwConfig.MainDisp.BscSystemInfo.DataSource, bcSystemInfo)
    End Sub

    ''' <summary>
    ''' Does nothing unless a channel exists and is connected. The request is a 14-byte header (an
    ''' asterisk, the 12 hex digits of the MAC, an asterisk) followed by the read command and a
    ''' carriage return.
    ''' </summary>
    Private Sub Read_Time()
        If ((mHwConfig.CurrentChannel IsNot Nothing) AndAlso (mHwConfig.CurrentChannel.Connected = True)) Then
            Dim xResponse As Byte()
            Dim xFrame As Byte()
            Dim xSendMsg As String
            Dim strConvert As String

            strConvert = mSystem.MAC_Address
            ' Each Remove drops the first remaining dash, and five are expected, so
            ' 00-1A-2B-3C-4D-5E becomes 001A2B3C4D5E. A MAC with fewer dashes makes IndexOf return
            ' -1 and Remove throw, and this happens before the Try below.
            strConvert = strConvert.Remove(strConvert.IndexOf("-"), 1)
            strConvert = strConvert.Remove(strConvert.IndexOf("-"), 1)
            strConvert = strConvert.Remove(strConvert.IndexOf("-"), 1)
            strConvert = strConvert.Remove(strConvert.IndexOf("-"), 1)
            strConvert = strConvert.Remove(strConvert.IndexOf("-"), 1)
            strConvert = "*" & strConvert & "*"

            ' New Byte(13) gives 14 bytes, exactly the size of the asterisk-wrapped 12 digits, so
            ' the command always starts at offset 14.
            xFrame = New Byte(13) {}
            System.Text.ASCIIEncoding.ASCII.GetBytes(strConvert, 0, strConvert.Length, xFrame, 0)

            xSendMsg = "#FFRRTC" & vbCr

            ' ReDim Preserve grows the array to 14 plus the command length and keeps the header.
            ' With '#FFRRTC' plus CR (8 characters) the frame is 22 bytes.
            ReDim Preserve xFrame(13 + xSendMsg.Length)
            ASCIIEncoding.ASCII.GetBytes(xSendMsg, 0, xSendMsg.Length, xFrame, 14)

            mSystem = CType(mHwConfig.MainDisp.BscSystemInfo.DataSource, bcSystemInfo)

            Try

                If mHwConfig.CurrentChannel.SendMessage(xFrame) = True Then

                    xResponse = mHwConfig.CurrentChannel.GetByteData
                    strConvert = ASCIIEncoding.ASCII.GetString(xResponse)
                    tlsLabel.Text = ""
                    ' The offsets assume the reply begins with 'RRTC>' at index 0 followed by hex
                    ' digits: year at 5-8, month 9-10, day 11-12, hour 15-16, minute 17-18 and
                    ' second 19-20. Characters 13-14 are skipped, the slot where the write record
                    ' carries the day of week. For example, 'RRTC>07DD010F0209051E' gives
                    ' 2013-01-15 09:05:30.
                    If (strConvert.Contains("RRTC>")) Then

                        Dim pYear As UInt16 = Convert.ToUInt16(strConvert.Substring(5, 4), 16)
                        Dim pMonth As Byte = Convert.ToByte(strConvert.Substring(9, 2), 16)
                        Dim pDay As Byte = Convert.ToByte(strConvert.Substring(11, 2), 16)
                        Dim pHour As Byte = Convert.ToByte(strConvert.Substring(15, 2), 16)
                        Dim pMinute As Byte = Convert.ToByte(strConvert.Substring(17, 2), 16)
                        Dim pSecond As Byte = Convert.ToByte(strConvert.Substring(19, 2), 16)

                        ' A short reply, non-hex text or an impossible date throws before this
                        ' point or here, and the Catch turns it into a status message.
                        dtModule.Value = New Date(pYear, pMonth, pDay, pHour, pMinute, pSecond)

                    End If
                Else
                    ' A failed send stops polling, and the timer stays off until a write button's
                    ' Finally re-enables it.
                    tmrOneSec.Enabled = False
                    MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
                End If
            Catch ex As Exception
                tlsLabel.Text = "Cannot read RTC in time."
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the computer's current time to the module after connection checks and a confirmation.
    ''' Polling is paused during the exchange and resumed in Finally whatever the outcome.
    ''' </summary>
    Private Sub btnSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSync.Click
        tlsLabel.Text = ""
        mSystem = CType(mHwConfig.MainDisp.BscSystemInfo.DataSource, bcSystemInfo)
        If mHwConfig.CurrentChannel Is Nothing Then
            System.Windows.Forms.MessageBox.Show("USB Port is disconnected, so you cannot read module's time", mSystem.Model_Name)
            Return
        End If

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected, so you cannot read module's time", mSystem.Model_Name)
            Return
        End If

        If MessageBox.Show("Do you want to module time?", mSystem.Model_Name, MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
            Return
        End If
        Try
            tmrOneSec.Enabled = False
            Dim xRtcBytes(7) As Byte
            Dim xFrame As Byte()
            Dim rtcText As String
            Dim xResponse As Byte()
            Dim xConv As Byte()
            Dim xIndex As Integer

            ' Captured once so every field comes from the same instant.
            Dim xTime As DateTime = Now

            'Year
            xConv = BitConverter.GetBytes(xTime.Year)
            ' On a little-endian machine BitConverter puts the low byte first, so swapping stores
            ' the year big-endian: 2013 = 0x07DD becomes 07 DD.
            xRtcBytes(0) = xConv(1)
            xRtcBytes(1) = xConv(0)
            xIndex = 2

            'Month
            xConv = BitConverter.GetBytes(xTime.Month)
            ' Only the low byte of each Int32 is copied. That is enough because month, day,
            ' weekday, hour, minute and second all stay below 256.
            Array.ConstrainedCopy(xConv, 0, xRtcBytes, xIndex, 1)
            xIndex = xIndex + 1
            'Day
            xConv = BitConverter.GetBytes(xTime.Day)
            Array.ConstrainedCopy(xConv, 0, xRtcBytes, xIndex, 1)
            xIndex = xIndex + 1
            'DayOfWeek
            xConv = BitConverter.GetBytes(CInt(xTime.DayOfWeek))
            Array.ConstrainedCopy(xConv, 0, xRtcBytes, xIndex, 1)
            xIndex = xIndex + 1

            'Hours
            xConv = BitConverter.GetBytes(xTime.Hour)
            Array.ConstrainedCopy(xConv, 0, xRtcBytes, xIndex, 1)
            xIndex = xIndex + 1
            'Minute
            xConv = BitConverter.GetBytes(xTime.Minute)
            Array.ConstrainedCopy(xConv, 0, xRtcBytes, xIndex, 1)
            xIndex = xIndex + 1
            'Second
            xConv = BitConverter.GetBytes(xTime.Second)
            Array.ConstrainedCopy(xConv, 0, xRtcBytes, xIndex, 1)
            xIndex = xIndex + 1

            ' The eight bytes become 16 hex digits. For example, 2013-01-15 Tuesday 09:05:30 gives
            ' 07DD010F0209051E and the command #FFWRTC07DD010F0209051E plus CR (24 characters),
            ' for a 38-byte frame after the 14-byte header.
            rtcText = ConvByteToAscii(xRtcBytes)
            rtcText = "#" & "FFW" & "RTC" & rtcText & vbCr

            Dim xMacAddress As String

            xMacAddress = mSystem.MAC_Address
            xMacAddress = xMacAddress.Remove(xMacAddress.IndexOf("-"), 1)
            xMacAddress = xMacAddress.Remove(xMacAddress.IndexOf("-"), 1)
            xMacAddress = xMacAddress.Remove(xMacAddress.IndexOf("-"), 1)
            xMacAddress = xMacAddress.Remove(xMacAddress.IndexOf("-"), 1)
            xMacAddress = xMacAddress.Remove(xMacAddress.IndexOf("-"), 1)
            xMacAddress = "*" & xMacAddress & "*"

            xFrame = New Byte(13) {}
            System.Text.ASCIIEncoding.ASCII.GetBytes(xMacAddress, 0, xMacAddress.Length, xFrame, 0)

            ReDim Preserve xFrame(13 + rtcText.Length)
            ASCIIEncoding.ASCII.GetBytes(rtcText, 0, rtcText.Length, xFrame, 14)


            If mHwConfig.CurrentChannel.SendMessage(xFrame) = False Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If

            xResponse = mHwConfig.CurrentChannel.GetByteData
            rtcText = ASCIIEncoding.ASCII.GetString(xResponse)
            ' Only a reply containing WRTC>ERROR counts as failure, so any other reply is reported
            ' as success.
            If (rtcText.Contains("WRTC>ERROR")) Then
                Throw New Exception("Write current time to module fail")
            End If

            tlsLabel.Text = "Write RTC completely"
            ' tmrShowSt clears this status text on its next tick.
            tmrShowSt.Enabled = True

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, mSystem.Model_Name)
        Finally
            tmrOneSec.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Same write sequence as btnSync, but the record comes from dtModule, so the user can send any
    ''' chosen time.
    ''' </summary>
    Private Sub btnWrTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrTime.Click
        tlsLabel.Text = ""
        mSystem = CType(mHwConfig.MainDisp.BscSystemInfo.DataSource, bcSystemInfo)
        If mHwConfig.CurrentChannel Is Nothing Then
            System.Windows.Forms.MessageBox.Show("USB Port is disconnected, so you cannot read module's time", mSystem.Model_Name)
            Return
        End If

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected, so you cannot read module's time", mSystem.Model_Name)
            Return
        End If
        ' BUSY stops ticks from overwriting dtModule with the module's time while the confirmation
        ' dialog is open. Both exits set it back to READY.
        tmrOneSec.Tag = "BUSY"

        If MessageBox.Show("Do you want to write module time?", mSystem.Model_Name, MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
            tmrOneSec.Tag = "READY"
            Return
        End If

        Try
            tmrOneSec.Enabled = False
            Dim xRtcBytes(7) As Byte
            Dim xFrame As Byte()
            Dim rtcText As String

            Dim xResponse As Byte()
            Dim xConv As Byte()
            Dim xIndex As Integer

            'Year
            xConv = BitConverter.GetBytes(dtModule.Value.Year)
            xRtcBytes(0) = xConv(1)
            xRtcBytes(1) = xConv(0)
            xIndex = 2

            'Month
            xConv = BitConverter.GetBytes(dtModule.Value.Month)
            Array.ConstrainedCopy(xConv, 0, xRtcBytes, xIndex, 1)
            xIndex = xIndex + 1
            'Day
            xConv = BitConverter.GetBytes(dtModule.Value.Day)
            Array.ConstrainedCopy(xConv, 0, xRtcBytes, xIndex, 1)
            xIndex = xIndex + 1
            'DayOfWeek
            xConv = BitConverter.GetBytes(CInt(dtModule.Value.DayOfWeek))
            Array.ConstrainedCopy(xConv, 0, xRtcBytes, xIndex, 1)
            xIndex = xIndex + 1

            'Hours
            xConv = BitConverter.GetBytes(dtModule.Value.Hour)
            Array.ConstrainedCopy(xConv, 0, xRtcBytes, xIndex, 1)
            xIndex = xIndex + 1
            'Minute
            xConv = BitConverter.GetBytes(dtModule.Value.Minute)
            Array.ConstrainedCopy(xConv, 0, xRtcBytes, xIndex, 1)
            xIndex = xIndex + 1
            'Second
            xConv = BitConverter.GetBytes(dtModule.Value.Second)
            Array.ConstrainedCopy(xConv, 0, xRtcBytes, xIndex, 1)
            xIndex = xIndex + 1

            rtcText = ConvByteToAscii(xRtcBytes)
            rtcText = "#" & "FFW" & "RTC" & rtcText & vbCr

            Dim xMacAddress As String

            xMacAddress = mSystem.MAC_Address
            xMacAddress = xMacAddress.Remove(xMacAddress.IndexOf("-"), 1)
            xMacAddress = xMacAddress.Remove(xMacAddress.IndexOf("-"), 1)
            xMacAddress = xMacAddress.Remove(xMacAddress.IndexOf("-"), 1)
            xMacAddress = xMacAddress.Remove(xMacAddress.IndexOf("-"), 1)
            xMacAddress = xMacAddress.Remove(xMacAddress.IndexOf("-"), 1)
            xMacAddress = "*" & xMacAddress & "*"

            xFrame = New Byte(13) {}
            System.Text.ASCIIEncoding.ASCII.GetBytes(xMacAddress, 0, xMacAddress.Length, xFrame, 0)

            ReDim Preserve xFrame(13 + rtcText.Length)
            ASCIIEncoding.ASCII.GetBytes(rtcText, 0, rtcText.Length, xFrame, 14)

            If mHwConfig.CurrentChannel.SendMessage(xFrame) = False Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If

            xResponse = mHwConfig.CurrentChannel.GetByteData
            rtcText = ASCIIEncoding.ASCII.GetString(xResponse)
            If (rtcText.Contains("WRTC>ERROR")) Then
                Throw New Exception("Write current time to module fail")
            End If

            tlsLabel.Text = "Write RTC completely"
            tmrShowSt.Enabled = True

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message, mSystem.Model_Name)
        Finally
            tmrOneSec.Tag = "READY"
            tmrOneSec.Enabled = True
        End Try

    End Sub

    Private Sub RTCForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        tlsLabel.Text = ""
        ' Fixed start value, replaced by the first successful read.
        dtModule.Value = New DateTime(2013, 1, 1, 0, 0, 0)
        ' Requires RC34 to have been set, because mHwConfig is dereferenced here without a null
        ' check.
        mSystem = CType(mHwConfig.MainDisp.BscSystemInfo.DataSource, bcSystemInfo)
        If mHwConfig.CurrentChannel Is Nothing Then
            System.Windows.Forms.MessageBox.Show("USB Port is disconnected, so you cannot read module's time", mSystem.Model_Name)
        Else
            If mHwConfig.CurrentChannel.Connected = False Then
                MessageBox.Show("USB Port is disconnected, so you cannot read module's time", mSystem.Model_Name)
            Else
                Read_Time()
            End If
        End If

        dtComputer.Value = Now
        ' Tag must be set before enabling the timer, because each tick reads it.
        tmrOneSec.Tag = "READY"
        tmrOneSec.Enabled = True
    End Sub

    Private Sub RTCForm_Close(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.FormClosed
        ' Stops polling so no tick calls Read_Time after the form has closed.
        tmrOneSec.Enabled = False
    End Sub

    Private Sub tmrOneSec_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrOneSec.Tick
        dtComputer.Value = Now
        ' Tag is an Object, so Contains is resolved late-bound on the string stored in it. Polling
        ' runs only while that string holds READY.
        If (tmrOneSec.Tag.Contains("READY") = True) Then
            Read_Time()
        End If
    End Sub

    ''' <summary>
    ''' Returns two uppercase hex digits per byte in array order, and an empty array gives an empty
    ''' string.
    ''' </summary>
    Private Function ConvByteToAscii(ByVal xByte As Byte()) As String
        Dim xResult As String
        xResult = ""
        For xIndex As Integer = 0 To xByte.Length - 1 Step 1
            xResult = xResult & xByte(xIndex).ToString("X2")
        Next
        Return xResult
    End Function

    Private Sub dtModule_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtModule.GotFocus
        ' Pauses polling while the user edits the picker so a read does not overwrite the edit.
        tmrOneSec.Tag = "BUSY"
    End Sub

    Private Sub dtModule_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtModule.LostFocus
        tmrOneSec.Tag = "READY"
    End Sub


    ''' <summary>
    ''' One-shot timer that clears the status text and then disables itself.
    ''' </summary>
    Private Sub tmrShowSt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowSt.Tick
        tlsLabel.Text = ""
        tmrShowSt.Enabled = False
    End Sub
End Class
