' Shows a connected module's real-time clock beside the PC clock, polls the module once a second,
' and lets the user write either the edited module time or the PC time back to it. Read_Time sends
' an ASCII "#FFRRTC" request over the CL32's current channel and parses hex fields from the reply.
' Both write handlers pack a date into eight bytes, hex-encode them with ConvByteToAscii and send
' a "#FFWRTC" command. tmrOneSec.Tag works as a shared flag: "READY" lets each tick poll, and
' "BUSY" suspends polling while the module picker is being edited or a write is being confirmed.
' The CL32 property must be set before the form loads, because Load reads it without a null check.
Imports System.Text
Imports MELVANEX

Public Class RTCForm
    Private mGarveFen As bpGarveFen
    Private mModelConfig As ModelConfig

    ''' <summary>
    ''' Hardware object whose CurrentChannel carries every request and reply; every handler
    ''' dereferences it directly.
    ''' </summary>
    Private WithEvents mHwConfig As CL32

#Region "        Event Binding BP_PS24"

    ''' <summary>
    ''' Only stores the two references and always returns True.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As bpGarveFen, ByVal xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        Return True
    End Function

    Public Property CL32() As CL32
        Get
            Return mHwConfig
        End Get
        Set(ByVal value As CL32)
            mHwConfig = value
        End Set
    End Property

    ''' <summary>
    ''' Returns silently when there is no channel or it is disconnected, so timer ticks on a
    ''' disconnected port do nothing.
    ''' </summary>
    Private Sub Read_Time()
        If mHwConfig.CurrentChannel Is Nothing Then
            Exit Sub
        End If

        If mHwConfig.CurrentChannel.Connected = False Then
            Exit Sub
        End If

        Dim buf As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFRRTC" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If mHwConfig.CurrentChannel.SendMessage(buf) = False Then
            ' The timer is stopped before the message box so a failing channel does not raise a
            ' new box on every tick; it stays off until a write handler re-enables it.
            tmrOneSec.Enabled = False
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If
        buf = mHwConfig.CurrentChannel.GetByteData()
        Dim strMessage As String = System.Text.Encoding.ASCII.GetString(buf)

        If strMessage.Contains("RRTC>") Then
            Try
                ' Offsets are absolute, so the reply must begin with "RRTC>" even though Contains
                ' matches anywhere. After the prefix: year is 4 hex digits at 5, then month at 9,
                ' day at 11, two skipped digits at 13, and hour, minute and second at 15, 17 and
                ' 19. "RRTC>07DD0C1F02173B09" gives 0x07DD=2013, 0x0C=12, 0x1F=31, 0x17=23,
                ' 0x3B=59 and 0x09=9.
                Dim yy As UInt16 = Convert.ToUInt16(strMessage.Substring(5, 4), 16)
                Dim mo As Byte = Convert.ToByte(strMessage.Substring(9, 2), 16)
                Dim dd As Byte = Convert.ToByte(strMessage.Substring(11, 2), 16)
                Dim hh As Byte = Convert.ToByte(strMessage.Substring(15, 2), 16)
                Dim mi As Byte = Convert.ToByte(strMessage.Substring(17, 2), 16)
                Dim ss As Byte = Convert.ToByte(strMessage.Substring(19, 2), 16)

                dtModule.Value = New Date(yy, mo, dd, hh, mi, ss)
            Catch ex As Exception
                ' A short reply, non-hex text or an invalid date is skipped; the next tick polls
                ' again.
            End Try
        End If
    End Sub

    Private Sub RTCForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        btnSync.Select()
        btnSync.Focus()

        tlsLabel.Text = ""

        ' Fixed starting value that stays shown when no reading succeeds.
        dtModule.Value = New Date(2013, 1, 1, 0, 0, 0)
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
        Else
            If mHwConfig.CurrentChannel.Connected = False Then
                MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
            Else
                Read_Time()

                btnSync.Select()
                btnSync.Focus()
            End If
        End If

        dtComputer.Value = Now
        tmrOneSec.Tag = "READY"
        ' Polling starts even when the port was reported disconnected; Read_Time then simply
        ' returns on each tick.
        tmrOneSec.Enabled = True
    End Sub

    Private Sub RTCForm_Close(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.FormClosed
        ' Stops further ticks from polling the channel once the form is gone.
        tmrOneSec.Enabled = False
    End Sub

    Private Sub tmrOneSec_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrOneSec.Tick
        dtComputer.Value = Now
        ' The PC clock always refreshes, but the module is only read while no edit or write has
        ' marked the Tag BUSY.
        If tmrOneSec.Tag.Contains("READY") = True Then
            Read_Time()
        End If
    End Sub

    ''' <summary>
    ''' Each byte becomes two uppercase hex digits, so {&amp;H07, &amp;HDD} gives "07DD", and an
    ''' empty array gives "".
    ''' </summary>
    Private Function ConvByteToAscii(ByVal xByte() As Byte) As String
        Dim strValue As String = ""
        For i As Integer = 0 To xByte.Length - 1
            strValue &= xByte(i).ToString("X2")
        Next
        Return strValue
    End Function

    Private Sub btnWrTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrTime.Click
        Dim buf() As Byte
        Dim bBytes() As Byte

        tlsLabel.Text = ""

        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
            Exit Sub
        End If

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
            Exit Sub
        End If

        ' Set before the confirmation so that ticks do not overwrite the user's edited picker
        ' value while the dialog is open.
        tmrOneSec.Tag = "BUSY"
        If MessageBox.Show("Do you want to write module time?", "Utility", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
            tmrOneSec.Tag = "READY"
            Exit Sub
        End If

        Try
            tmrOneSec.Enabled = False
            ' Eight bytes: year high and low, month, day, day of week, hour, minute and second.
            ' This is the same field order that Read_Time parses.
            ReDim bBytes(7)

            Dim index As Integer = 0

            Dim bTemp() As Byte = BitConverter.GetBytes(dtModule.Value.Year)
            ' BitConverter returns the low byte first here, so the bytes are swapped to send the
            ' year high byte first; 2013 = 0x07DD is sent as 07 DD.
            bBytes(0) = bTemp(1)
            bBytes(1) = bTemp(0)
            index = 2

            bTemp = BitConverter.GetBytes(dtModule.Value.Month)
            ' Only byte 0 of each Int32 is copied, which holds the whole value because every field
            ' is below 256.
            Array.ConstrainedCopy(bTemp, 0, bBytes, index, 1)
            index += 1

            bTemp = BitConverter.GetBytes(dtModule.Value.Day)
            Array.ConstrainedCopy(bTemp, 0, bBytes, index, 1)
            index += 1

            ' DayOfWeek counts from Sunday = 0.
            bTemp = BitConverter.GetBytes(CInt(dtModule.Value.DayOfWeek))
            Array.ConstrainedCopy(bTemp, 0, bBytes, index, 1)
            index += 1

            bTemp = BitConverter.GetBytes(dtModule.Value.Hour)
            Array.ConstrainedCopy(bTemp, 0, bBytes, index, 1)
            index += 1

            bTemp = BitConverter.GetBytes(dtModule.Value.Minute)
            Array.ConstrainedCopy(bTemp, 0, bBytes, index, 1)
            index += 1

            bTemp = BitConverter.GetBytes(dtModule.Value.Second)
            Array.ConstrainedCopy(bTemp, 0, bBytes, index, 1)
            index += 1

            ' For Tuesday 2013-12-31 23:59:09 this gives "07DD0C1F02173B09", 16 characters.
            Dim rtcText As String = ConvByteToAscii(bBytes)

            buf = System.Text.Encoding.ASCII.GetBytes("#FFWRTC" & rtcText & vbCr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If mHwConfig.CurrentChannel.SendMessage(buf) = False Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            buf = mHwConfig.CurrentChannel.GetByteData()
            rtcText = System.Text.Encoding.ASCII.GetString(buf)
            ' Only an explicit "WRTC>ERROR" reply counts as a failure, so any other reply,
            ' including an empty one, is reported as success.
            If rtcText.Contains("WRTC>ERROR") Then
                Throw New Exception("Write current time to module fail")
            Else
                tlsLabel.Text = "Write RTC completely"
                tmrShowSt.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        Finally
            ' Polling resumes whether the write succeeded or threw.
            tmrOneSec.Tag = "READY"
            tmrOneSec.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same protocol as btnWrTime but takes its value from dtComputer, which holds the PC
    ''' time from the last tick. The Tag is not changed, so ticks keep polling while the
    ''' confirmation is open.
    ''' </summary>
    Private Sub btnSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSync.Click
        Dim buf() As Byte
        Dim bBytes() As Byte

        tlsLabel.Text = ""

        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
            Exit Sub
        End If

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
            Exit Sub
        End If

        If MessageBox.Show("Do you want to write module time?", "Utility", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Try
            tmrOneSec.Enabled = False
            ReDim bBytes(7)

            Dim index As Integer = 0

            Dim bTemp() As Byte = BitConverter.GetBytes(dtComputer.Value.Year)
            bBytes(0) = bTemp(1)
            bBytes(1) = bTemp(0)
            index = 2

            bTemp = BitConverter.GetBytes(dtComputer.Value.Month)
            Array.ConstrainedCopy(bTemp, 0, bBytes, index, 1)
            index += 1

            bTemp = BitConverter.GetBytes(dtComputer.Value.Day)
            Array.ConstrainedCopy(bTemp, 0, bBytes, index, 1)
            index += 1

            bTemp = BitConverter.GetBytes(CInt(dtComputer.Value.DayOfWeek))
            Array.ConstrainedCopy(bTemp, 0, bBytes, index, 1)
            index += 1

            bTemp = BitConverter.GetBytes(dtComputer.Value.Hour)
            Array.ConstrainedCopy(bTemp, 0, bBytes, index, 1)
            index += 1

            bTemp = BitConverter.GetBytes(dtComputer.Value.Minute)
            Array.ConstrainedCopy(bTemp, 0, bBytes, index, 1)
            index += 1

            bTemp = BitConverter.GetBytes(dtComputer.Value.Second)
            Array.ConstrainedCopy(bTemp, 0, bBytes, index, 1)
            index += 1

            Dim rtcText As String = ConvByteToAscii(bBytes)

            buf = System.Text.Encoding.ASCII.GetBytes("#FFWRTC" & rtcText & vbCr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If mHwConfig.CurrentChannel.SendMessage(buf) = False Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            buf = mHwConfig.CurrentChannel.GetByteData()
            rtcText = System.Text.Encoding.ASCII.GetString(buf)
            If rtcText.Contains("WRTC>ERROR") Then
                Throw New Exception("Write current time to module fail")
            Else
                tlsLabel.Text = "Write RTC completely"
                tmrShowSt.Enabled = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        Finally
            ' Only re-enables the timer; the Tag keeps whatever value it had before.
            tmrOneSec.Enabled = True
        End Try
    End Sub

    Private Sub dtModule_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtModule.GotFocus
        ' Pauses module reads while the user edits the picker, so the next poll cannot replace the
        ' edit.
        tmrOneSec.Tag = "BUSY"
    End Sub

    Private Sub dtModule_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtModule.LostFocus
        tmrOneSec.Tag = "READY"
    End Sub

    Private Sub tmrShowSt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowSt.Tick
        tlsLabel.Text = ""

        ' Runs once: it clears the success message and then switches itself off.
        tmrShowSt.Enabled = False
    End Sub
#End Region
End Class
