' A Windows Forms dialog that reads and sets a module's real-time clock over the channel held by
' the hardware configuration. On load, and then on each tick of a one-second timer, it sends an
' ASCII "#FFRRTC" request and parses the hex fields of the reply into the module date picker,
' while the computer picker follows the local clock. Two buttons encode either the edited module
' time or the computer time into eight bytes, render them as hex text and send them as a "#FFWRTC"
' command. The timer's Tag, "READY" or "BUSY", gates polling so that a reply does not overwrite a
' value being edited. CL29 must be assigned before the form loads, because Load dereferences
' mHwConfig without a null check.
Imports MELVANEX

Public Class RTCForm
    Private mGarveFen As bpGarveFen

    Private mModelConfig As ModelConfig
    ''' <summary>
    ''' Supplies CurrentChannel, which carries every RTC request and reply; it is assigned only
    ''' through CL29.
    ''' </summary>
    Private WithEvents mHwConfig As HwConfigBase

    ' Data must be initiated before show form
    Public Function InitData(ByVal xGarvefen As bpGarveFen, _
                                 ByVal xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        Return True
    End Function

    Public Property CL29() As HwConfigBase
        Set(ByVal Value As HwConfigBase)
            Me.mHwConfig = Value
        End Set
        Get
            Return Me.mHwConfig
        End Get
    End Property

    ''' <summary>
    ''' Sends a read request, waits up to one second for the reply, and writes the decoded time into
    ''' dtModule; it leaves the picker unchanged when nothing usable comes back.
    ''' </summary>
    Private Sub Read_Time()
        If mHwConfig.CurrentChannel Is Nothing Then Exit Sub
        If mHwConfig.CurrentChannel.Connected = False Then Exit Sub

        Dim tmpByte() As Byte
        Dim sData As String

        tmpByte = System.Text.Encoding.ASCII.GetBytes("#FFRRTC" & vbCr)

        mHwConfig.CurrentChannel.ReceiveTimeout = 1000 '1s

        ' A failed send stops the poll timer, so the error box is not raised again every second.
        ' Polling resumes only when a write finishes or the form loads again.
        If mHwConfig.CurrentChannel.SendMessage(tmpByte) = False Then
            tmrOneSec.Enabled = False
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")

        Else
            tmpByte = mHwConfig.CurrentChannel.GetByteData
            sData = System.Text.Encoding.ASCII.GetString(tmpByte)
            'RRTC>
            If sData.Contains("RRTC>") Then
                Dim year As UInt16
                Dim month, day, hour, minutes, second As Byte

                Try
                    'Convert from hexadecimal text
                    year = Convert.ToUInt16(sData.Substring(5, 4), 16)
                    month = Convert.ToByte(sData.Substring(9, 2), 16)
                    day = Convert.ToByte(sData.Substring(11, 2), 16)

                    hour = Convert.ToByte(sData.Substring(15, 2), 16)
                    minutes = Convert.ToByte(sData.Substring(17, 2), 16)
                    second = Convert.ToByte(sData.Substring(19, 2), 16)

                    ' New DateTime throws on impossible fields such as month 0, and that exception
                    ' lands in the Catch below.
                    dtModule.Value = New DateTime(year, month, day, hour, minutes, second)
                Catch ex As Exception
                    ' A short or malformed reply is skipped; the next tick polls again.
                End Try
            End If
        End If
    End Sub

    Private Sub RTCForm_Load(ByVal sender As System.Object, _
                             ByVal e As System.EventArgs) Handles MyBase.Load

        tlsLabel.Text = ""

        ' Shows a fixed start date until a successful read replaces it, which never happens if the
        ' port is not connected.
        dtModule.Value = New Date(2013, 1, 1, 0, 0, 0)

        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")

        Else
            If mHwConfig.CurrentChannel.Connected = False Then
                MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
            Else
                Read_Time()
            End If

        End If

        dtComputer.Value = Now

        ' The Tag is set before the timer is enabled so that the first tick already polls.
        tmrOneSec.Tag = "READY"
        tmrOneSec.Enabled = True
    End Sub

    Private Sub RTCForm_Close(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles MyBase.FormClosed
        ' Stopping the timer keeps ticks from sending requests after the form has closed.
        tmrOneSec.Enabled = False
    End Sub


    Private Sub tmrOneSec_Tick(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles tmrOneSec.Tick
        dtComputer.Value = Now

        ' Polling is skipped while the Tag holds "BUSY", that is, while the module picker has
        ' focus or the write confirmation is open. The computer clock above still refreshes.
        If tmrOneSec.Tag.Contains("READY") = True Then
            Read_Time()
        End If
    End Sub

    ''' <summary>
    ''' Turns each byte into two uppercase hex digits, in order; for example, {&amp;H07, &amp;HDD}
    ''' becomes "07DD" and an empty array becomes "".
    ''' </summary>
    Private Function ConvByteToAscii(ByVal xByte() As Byte) As String
        Dim sTemp As String = ""
        Dim iLoop As Integer
        For iLoop = 0 To xByte.Length - 1
            sTemp = sTemp & xByte(iLoop).ToString("X2")
        Next

        Return sTemp
    End Function

    'Write current time to module
    Private Sub btnWrTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrTime.Click
        Dim iCount As Integer
        Dim tmpData(), tmpOut() As Byte
        Dim sTemp As String

        tlsLabel.Text = ""

        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
            Exit Sub
        Else
            If mHwConfig.CurrentChannel.Connected = False Then
                MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
                Exit Sub
            End If
        End If

        Dim iAns As System.Windows.Forms.DialogResult
        ' Marking the Tag BUSY before the modal prompt stops ticks that fire during the prompt
        ' from overwriting the edited value with a fresh read.
        tmrOneSec.Tag = "BUSY"
        iAns = MessageBox.Show("Do you want to write module time?", "Utility", _
                               MessageBoxButtons.YesNo)
        If iAns = Windows.Forms.DialogResult.No Then
            tmrOneSec.Tag = "READY"
            Exit Sub
        End If

        Try
            ' Pausing the timer keeps any read from sharing the channel with this write until
            ' Finally re-enables it.
            tmrOneSec.Enabled = False

            ' The frame is eight bytes: a two-byte big-endian year, then month, day, day of week,
            ' hour, minute and second.
            ReDim tmpData(7)
            tmpOut = BitConverter.GetBytes(dtModule.Value.Year)

            ' BitConverter yields little-endian bytes on a little-endian machine, so 2013 arrives
            ' as DD 07 00 00, and swapping the two low bytes gives 07 DD.
            tmpData(0) = tmpOut(1)
            tmpData(1) = tmpOut(0)

            iCount = 2

            tmpOut = BitConverter.GetBytes(dtModule.Value.Month)
            ' Only the low byte is copied; every field here is below 256, so it fits in that byte.
            Array.ConstrainedCopy(tmpOut, 0, tmpData, iCount, 1)
            iCount = iCount + 1

            tmpOut = BitConverter.GetBytes(dtModule.Value.Day)
            Array.ConstrainedCopy(tmpOut, 0, tmpData, iCount, 1)
            iCount = iCount + 1

            ' DayOfWeek counts Sunday as 0 and Saturday as 6.
            tmpOut = BitConverter.GetBytes(CInt(dtModule.Value.DayOfWeek))
            Array.ConstrainedCopy(tmpOut, 0, tmpData, iCount, 1)
            iCount = iCount + 1

            tmpOut = BitConverter.GetBytes(dtModule.Value.Hour)
            Array.ConstrainedCopy(tmpOut, 0, tmpData, iCount, 1)
            iCount = iCount + 1

            tmpOut = BitConverter.GetBytes(dtModule.Value.Minute)
            Array.ConstrainedCopy(tmpOut, 0, tmpData, iCount, 1)
            iCount = iCount + 1

            tmpOut = BitConverter.GetBytes(dtModule.Value.Second)
            Array.ConstrainedCopy(tmpOut, 0, tmpData, iCount, 1)
            iCount = iCount + 1

            sTemp = ConvByteToAscii(tmpData)
            ' Example: Tuesday 2013-12-31 10:05:09 encodes as "#FFWRTC07DD0C1F020A0509" followed
            ' by a carriage return.
            tmpData = System.Text.Encoding.ASCII.GetBytes("#FFWRTC" & sTemp & vbCr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000

            If mHwConfig.CurrentChannel.SendMessage(tmpData) = False Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If

            tmpOut = mHwConfig.CurrentChannel.GetByteData
            sTemp = System.Text.Encoding.ASCII.GetString(tmpOut)
            ' Only an explicit "WRTC>ERROR" counts as failure; any other reply, including an empty
            ' one, is reported as success.
            If sTemp.Contains("WRTC>ERROR") = True Then
                Throw New Exception("Write current time to module fail")
            End If

            tlsLabel.Text = "Write RTC completely"
            ' Starts the status timer, whose first tick clears this message.
            tmrShowSt.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        Finally
            ' Runs on success, on failure and on refusal by the module alike, restoring polling so
            ' the picker again shows the module's own time.
            tmrOneSec.Tag = "READY"
            tmrOneSec.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Writes the computer picker's time using the same eight-byte frame as btnWrTime_Click. The
    ''' value is read only after the confirmation is answered, so it reflects the last one-second
    ''' refresh.
    ''' </summary>
    Private Sub btnSync_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btnSync.Click
        Dim iCount As Integer
        Dim tmpData(), tmpOut() As Byte
        Dim sTemp As String

        tlsLabel.Text = ""

        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
            Exit Sub
        Else
            If mHwConfig.CurrentChannel.Connected = False Then
                MessageBox.Show("USB Port is disconnected, so you cannot read module's time", "Utility")
                Exit Sub
            End If
        End If

        Dim iAns As System.Windows.Forms.DialogResult
        iAns = MessageBox.Show("Do you want to write module time?", "Utility", _
                               MessageBoxButtons.YesNo)

        If iAns = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Try
            ' Suspends polling for the duration of the write; Finally turns it back on and leaves
            ' the Tag as it was.
            tmrOneSec.Enabled = False

            ReDim tmpData(7)
            tmpOut = BitConverter.GetBytes(dtComputer.Value.Year)

            tmpData(0) = tmpOut(1)
            tmpData(1) = tmpOut(0)

            iCount = 2

            tmpOut = BitConverter.GetBytes(dtComputer.Value.Month)
            Array.ConstrainedCopy(tmpOut, 0, tmpData, iCount, 1)
            iCount = iCount + 1

            tmpOut = BitConverter.GetBytes(dtComputer.Value.Day)
            Array.ConstrainedCopy(tmpOut, 0, tmpData, iCount, 1)
            iCount = iCount + 1

            tmpOut = BitConverter.GetBytes(CInt(dtComputer.Value.DayOfWeek))
            Array.ConstrainedCopy(tmpOut, 0, tmpData, iCount, 1)
            iCount = iCount + 1

            tmpOut = BitConverter.GetBytes(dtComputer.Value.Hour)
            Array.ConstrainedCopy(tmpOut, 0, tmpData, iCount, 1)
            iCount = iCount + 1

            tmpOut = BitConverter.GetBytes(dtComputer.Value.Minute)
            Array.ConstrainedCopy(tmpOut, 0, tmpData, iCount, 1)
            iCount = iCount + 1

            tmpOut = BitConverter.GetBytes(dtComputer.Value.Second)
            Array.ConstrainedCopy(tmpOut, 0, tmpData, iCount, 1)
            iCount = iCount + 1

            sTemp = ConvByteToAscii(tmpData)
            tmpData = System.Text.Encoding.ASCII.GetBytes("#FFWRTC" & sTemp & vbCr)

            mHwConfig.CurrentChannel.ReceiveTimeout = 1000

            If mHwConfig.CurrentChannel.SendMessage(tmpData) = False Then
                Throw New Exception(mHwConfig.CurrentChannel.ErrMessage)
            End If

            tmpOut = mHwConfig.CurrentChannel.GetByteData
            sTemp = System.Text.Encoding.ASCII.GetString(tmpOut)
            If sTemp.Contains("WRTC>ERROR") = True Then
                Throw New Exception("Write current time to module fail")
            End If

            tlsLabel.Text = "Write RTC completely"
            tmrShowSt.Enabled = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        Finally
            tmrOneSec.Enabled = True
        End Try
    End Sub

    Private Sub dtModule_GotFocus(ByVal sender As Object, _
                                  ByVal e As System.EventArgs) Handles dtModule.GotFocus
        ' While the user edits the module time, ticks stop reading, so the edit is not
        ' overwritten.
        tmrOneSec.Tag = "BUSY"
    End Sub

    Private Sub dtModule_LostFocus(ByVal sender As Object, _
                                   ByVal e As System.EventArgs) Handles dtModule.LostFocus
        ' Leaving the picker lets polling resume, which replaces any unsent edit with the module's
        ' current time.
        tmrOneSec.Tag = "READY"
    End Sub

    Private Sub tmrShowSt_Tick(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles tmrShowSt.Tick
        ' Acts as a one-shot timer: it clears the status line and then disables itself until a
        ' write enables it again.
        tlsLabel.Text = ""
        tmrShowSt.Enabled = False
    End Sub
End Class
