' A form that shows a device's real-time clock next to the computer's clock and writes either an
' edited time or the computer time to the device, using the channel reached through the CL29
' property. The CL29 property must be set before the form loads, because Load reads
' mHwConfig.CurrentChannel without a null check. Load reads the clock once, then a one-second
' timer refreshes the computer time and polls the device only while the timer's Tag holds "READY".
' Both write handlers pack the date into eight bytes, hex-encode them, send a "#FFWRTC" command
' and check the reply for the "WRTC>" marker.
Option Explicit On
Option Strict On
Imports System.Convert
Public Class RTCForm
    Private mGarveFen As MELVANEX.bpGarveFen
    Private mModelConfig As MELVANEX.ModelConfig
    Private WithEvents mHwConfig As CL29

    ''' <summary>
    ''' Only stores the two references and returns True in every case; nothing else in this form
    ''' reads them.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As MELVANEX.bpGarveFen, _
                              ByVal xModelConfig As MELVANEX.ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        Return True
    End Function
    Property CL29() As CL29
        Get
            Return mHwConfig
        End Get
        Set(ByVal value As CL29)
            mHwConfig = value
        End Set
    End Property
    ''' <summary>
    ''' Sends the read command and, if the reply holds "RRTC&gt;", parses fixed hex fields into
    ''' dtModule; on any shortfall it returns and leaves the displayed value unchanged.
    ''' </summary>
    Private Sub Read_Time()
        If mHwConfig.CurrentChannel Is Nothing Then Return
        If mHwConfig.CurrentChannel.Connected = False Then Return
        '---------------------------------------------------------------------
        ' Get start time
        '---------------------------------------------------------------------
        Dim buff As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFRRTC" + vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If mHwConfig.CurrentChannel.SendMessage(buff) = False Then
            ' Stopping the timer keeps a failed send from raising the same message box again on
            ' every tick.
            tmrOneSec.Enabled = False
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If
        '
        Dim Receive_buff As Byte() = mHwConfig.CurrentChannel.GetByteData()
        '
        Dim recString = System.Text.Encoding.ASCII.GetString(Receive_buff)
        If recString.Contains("RRTC>") = False Then
            Return
        End If
        Dim xYear As UInt16
        Dim xMonth As Byte
        Dim xDay As Byte
        Dim xHour As Byte
        Dim xMinute As Byte
        Dim xSecond As Byte
        Dim xCurrPoint As Integer = 0
        Dim m_RTC As String = ""
        '
        Try
            ' Offsets assume the reply begins with the five-character "RRTC>" marker. Year is four
            ' hex digits, then two each for month and day; the two characters at 13 are skipped,
            ' the place where the write layout puts the day of week. For example,
            ' "RRTC>07DD010102000000" gives year &H07DD = 2013, month 1, day 1, time 00:00:00.
            xYear = ToUInt16(recString.Substring(5, 4), 16)
            xMonth = ToByte(recString.Substring(9, 2), 16)
            xDay = ToByte(recString.Substring(11, 2), 16)
            '
            xHour = ToByte(recString.Substring(15, 2), 16)
            xMinute = ToByte(recString.Substring(17, 2), 16)
            xSecond = ToByte(recString.Substring(19, 2), 16)
            '
            dtModule.Value = New Date(xYear, xMonth, xDay, xHour, xMinute, xSecond)
        Catch ex As Exception
            Return
        End Try
    End Sub

    Private Sub RTCForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnSync.Select()
        btnSync.Focus()
        tlsLabel.Text = ""
        ' Placeholder that stays visible if the device cannot be read.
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
        ' Tag is assigned before the timer starts, so every Tick finds a string to test.
        tmrOneSec.Tag = "READY"
        tmrOneSec.Enabled = True
    End Sub

    Private Sub RTCForm_Close(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.FormClosed
        ' Stops polling so no tick touches the channel after the form closes.
        tmrOneSec.Enabled = False
    End Sub


    Private Sub tmrOneSec_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrOneSec.Tick
        dtComputer.Value = Now
        ' "BUSY" skips the device read but still refreshes the computer clock.
        If CStr(tmrOneSec.Tag).Contains("READY") Then
            Read_Time()
        End If
    End Sub

    ''' <summary>
    ''' Turns each byte into two uppercase hex digits, e.g. {&amp;H07, &amp;HDD} gives "07DD"; an
    ''' empty array gives "".
    ''' </summary>
    Private Function ConvByteToAscii(ByVal xByte As Byte()) As String
        Dim strReBuild As String = ""

        For i As Integer = 0 To xByte.Length - 1
            strReBuild += xByte(i).ToString("X2")
        Next
        Return strReBuild

    End Function

    ''' <summary>
    ''' Writes the time the user set in dtModule.
    ''' </summary>
    Private Sub btnWrTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrTime.Click
        ' Upper bound 7 gives eight bytes; fields fill indices 0 to 6 and index 7 stays zero, so
        ' the hex string is 16 characters.
        Dim dbyWriteBytes(7) As Byte
        Dim strtime As String

        tlsLabel.Text = ""
        '
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
            Exit Sub
        End If
        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
            Exit Sub
        End If
        '
        tmrOneSec.Tag = "BUSY"
        '
        If MessageBox.Show("Do you want to write module time?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            tmrOneSec.Tag = "READY"
            Exit Sub
        End If
        '
        Try
            tmrOneSec.Enabled = False
            '
            Dim i As Integer
            '
            Dim m_byte As Byte()
            '
            '-------------------------------------------------------------------
            '   Write module current
            '-------------------------------------------------------------------
            m_byte = BitConverter.GetBytes(dtModule.Value.Year)
            ' BitConverter gives bytes in machine order; on a little-endian machine swapping them
            ' puts the year high byte first, so 2013 becomes &H07, &HDD.
            dbyWriteBytes(0) = m_byte(1)
            dbyWriteBytes(1) = m_byte(0)
            i = 2
            '
            m_byte = BitConverter.GetBytes(dtModule.Value.Month)
            ' Only the low byte of the four-byte Integer is copied; month, day, hour, minute and
            ' second all fit in one byte.
            Array.ConstrainedCopy(m_byte, 0, dbyWriteBytes, i, 1)
            i += 1
            '
            m_byte = BitConverter.GetBytes(dtModule.Value.Day)
            Array.ConstrainedCopy(m_byte, 0, dbyWriteBytes, i, 1)
            i += 1
            '
            m_byte = BitConverter.GetBytes(CInt(dtModule.Value.DayOfWeek))
            Array.ConstrainedCopy(m_byte, 0, dbyWriteBytes, i, 1)
            i += 1
            '
            m_byte = BitConverter.GetBytes(dtModule.Value.Hour)
            Array.ConstrainedCopy(m_byte, 0, dbyWriteBytes, i, 1)
            i += 1
            '
            m_byte = BitConverter.GetBytes(dtModule.Value.Minute)
            Array.ConstrainedCopy(m_byte, 0, dbyWriteBytes, i, 1)
            i += 1
            '
            m_byte = BitConverter.GetBytes(dtModule.Value.Second)
            Array.ConstrainedCopy(m_byte, 0, dbyWriteBytes, i, 1)
            i += 1
            '
            strtime = ConvByteToAscii(dbyWriteBytes)
            Dim buff As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFWRTC" + strtime + vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If mHwConfig.CurrentChannel.SendMessage(buff) = False Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            '
            Dim Receive_buff As Byte() = mHwConfig.CurrentChannel.GetByteData
            '
            Dim recString = System.Text.Encoding.ASCII.GetString(Receive_buff)
            ' The reply fails if it carries the error marker or lacks "WRTC>" altogether.
            If recString.Contains("WRTC>ERROR") OrElse recString.Contains("WRTC>") = False Then
                Throw New Exception("Write current time to module fail")
            End If
            tlsLabel.Text = "Write RTC completely"
            ' tmrShowSt clears this status text on its next tick.
            tmrShowSt.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        Finally
            ' Runs on success and failure alike, so polling resumes even after an error message.
            tmrOneSec.Tag = "READY"
            tmrOneSec.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Same packing and exchange as btnWrTime_Click, but the source is dtComputer. Tag is not
    ''' changed, so a tick while the prompt is open may poll the device and update dtComputer, and
    ''' the time sent is the one from the last tick before the timer stops.
    ''' </summary>
    Private Sub btnSync_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSync.Click
        Dim dbyWriteBytes(7) As Byte
        Dim strtime As String

        tlsLabel.Text = ""
        '
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
            Exit Sub
        End If
        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
            Exit Sub
        End If
        '
        If MessageBox.Show("Do you want to write module time?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If
        '
        Try
            tmrOneSec.Enabled = False
            '
            Dim i As Integer
            '
            Dim m_byte As Byte()
            '
            '-------------------------------------------------------------------
            '   Write module current
            '-------------------------------------------------------------------
            m_byte = BitConverter.GetBytes(dtComputer.Value.Year)
            dbyWriteBytes(0) = m_byte(1)
            dbyWriteBytes(1) = m_byte(0)
            i = 2
            '
            m_byte = BitConverter.GetBytes(dtComputer.Value.Month)
            Array.ConstrainedCopy(m_byte, 0, dbyWriteBytes, i, 1)
            i += 1
            '
            m_byte = BitConverter.GetBytes(dtComputer.Value.Day)
            Array.ConstrainedCopy(m_byte, 0, dbyWriteBytes, i, 1)
            i += 1
            '
            m_byte = BitConverter.GetBytes(CInt(dtComputer.Value.DayOfWeek))
            Array.ConstrainedCopy(m_byte, 0, dbyWriteBytes, i, 1)
            i += 1
            '
            m_byte = BitConverter.GetBytes(dtComputer.Value.Hour)
            Array.ConstrainedCopy(m_byte, 0, dbyWriteBytes, i, 1)
            i += 1
            '
            m_byte = BitConverter.GetBytes(dtComputer.Value.Minute)
            Array.ConstrainedCopy(m_byte, 0, dbyWriteBytes, i, 1)
            i += 1
            '
            m_byte = BitConverter.GetBytes(dtComputer.Value.Second)
            Array.ConstrainedCopy(m_byte, 0, dbyWriteBytes, i, 1)
            i += 1
            '
            strtime = ConvByteToAscii(dbyWriteBytes)
            Dim buff As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFWRTC" + strtime + vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If mHwConfig.CurrentChannel.SendMessage(buff) = False Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If
            '
            Dim Receive_buff As Byte() = mHwConfig.CurrentChannel.GetByteData
            '
            Dim recString = System.Text.Encoding.ASCII.GetString(Receive_buff)
            If recString.Contains("WRTC>ERROR") OrElse recString.Contains("WRTC>") = False Then
                Throw New Exception("Write current time to module fail")
            End If
            tlsLabel.Text = "Write RTC completely"
            tmrShowSt.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        Finally
            ' Only re-enables the timer; Tag keeps whatever value it had before the click.
            tmrOneSec.Enabled = True
        End Try
    End Sub

    Private Sub dtModule_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtModule.GotFocus
        ' Pauses device polling while the user edits the picker so a read does not replace the
        ' edit.
        tmrOneSec.Tag = "BUSY"
    End Sub

    Private Sub dtModule_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtModule.LostFocus
        ' Resumes polling once focus leaves the picker.
        tmrOneSec.Tag = "READY"
    End Sub
    Private Sub tmrShowSt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowSt.Tick
        tlsLabel.Text = ""
        ' Disables itself so the label is cleared once per successful write.
        tmrShowSt.Enabled = False
    End Sub
End Class
