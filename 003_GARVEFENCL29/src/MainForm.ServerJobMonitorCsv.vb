' Drives a device over the current USB channel from a Windows form. It runs create, edit and
' upload jobs and shows their progress, reads live input values, and downloads logged records into
' a CSV file. Commands go out as ASCII text that starts with "#FF" and ends with a carriage
' return. Numeric replies come back as hex text, which ConvValueAsciiToByte turns into bytes for
' BitConverter to read. GetRecordSize stores the counter type and record size in gConterDataType
' and gMax_Rec_Size. ReadInput reads the counter type through GetInputReplyLength, and SaveFileCSV
' reads the record size, so a successful GetRecordSize must come before a record download.
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.IO
Imports MELVANEX.Device
Imports MELVANEX.Channel

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Component Variables"

#End Region

#Region "Declare Hardware"
#End Region

#Region "Controls"
#End Region

#Region "Events"

    ''' <summary>
    ''' Runs one device job from start to end on the UI thread. It sends the chosen command and
    ''' checks the first reply. It then reads status lines until an end marker or a read failure,
    ''' updating the stage icons as lines arrive. Last, it offers to save the response text.
    ''' </summary>
    Private Sub btnStartCmd_Click(sender As Object, e As EventArgs) Handles btnStartCmd.Click
        ' Clears the response box and all four stage icons, so the display starts fresh even when
        ' the checks below stop the job.
        txtCmdResp.Text = ""
        picModem.Image = Nothing
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing
        ' Both a missing channel and a closed one stop the job before anything is sent. The
        ' Nothing test comes first, so the Connected test never reads a null channel.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        Dim strMessage As String = ""
        ' Only the three known command texts go on; any other text in the combo box ends the
        ' handler without a message.
        If cbxCommand.Text.Contains("Create device") Then
            strMessage = "Do you want to create device?"
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            strMessage = "Do you want to edit device?"
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            strMessage = "Do you want to upload data?"
        Else
            Exit Sub
        End If

        ' Answering No to the confirmation cancels the job before any byte is sent.
        If MessageBox.Show(strMessage, "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then Exit Sub

        Dim sendBytes As Byte()
        ' The command text is picked from the same combo box text that was confirmed above. Create
        ' device has three variants set by radNewTab and chkBackup, and Edit device has two
        ' variants set by chkRemain.
        If cbxCommand.Text.Contains("Create device") Then
            If radNewTab.Checked = True Then
                If chkBackup.Checked = True Then
                    sendBytes = System.Text.Encoding.ASCII.GetBytes("#FFCRBK" + vbCr)
                Else
                    sendBytes = System.Text.Encoding.ASCII.GetBytes("#FFCRCL" + vbCr)
                End If
            Else
                sendBytes = System.Text.Encoding.ASCII.GetBytes("#FFCRNT" + vbCr)
            End If
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            If chkRemain.Checked = True Then
                sendBytes = System.Text.Encoding.ASCII.GetBytes("#FFEDUR" + vbCr)
            Else
                sendBytes = System.Text.Encoding.ASCII.GetBytes("#FFEDRM" + vbCr)
            End If
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            sendBytes = System.Text.Encoding.ASCII.GetBytes("#FFUPDT" + vbCr)
        End If

        ' The first reply only has to say whether the job was accepted, so one second is allowed
        ' for it.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If mHwConfig.CurrentChannel.SendMessage(sendBytes) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If

        Dim respBytes As Byte() = mHwConfig.CurrentChannel.GetByteData()
        Dim strData As String = System.Text.Encoding.ASCII.GetString(respBytes)
        ' An accepted job disables the start button and the tool strip until the loop below
        ' re-enables them. BUSY and any other reply end the handler with the controls left
        ' enabled.
        If strData.Contains("OK") Then
            btnStartCmd.Enabled = False
            tlsControl.Enabled = False
        ElseIf strData.Contains("BUSY") Then
            MessageBox.Show("Modem is busy, please start later", "Utility")
            Exit Sub
        Else
            MessageBox.Show("Modem is error", "Utility")
            Exit Sub
        End If
        ' Tracks whether the most recent success or failure line reported success. The final
        ' summary depends only on the last such line seen.
        Dim isJobSuccessful As Boolean = False
        ' The four icons stand for the modem, GPRS, server and upload stages in that order. Arrow
        ' marks the stage in progress, OK a finished stage, and _Error a failed one.
        picModem.Image = My.Resources.Arrow
        ' With Step 0 the counter never moves, so this loop repeats until an Exit For or Exit Sub
        ' inside it.
        For i As Integer = 0 To 1 Step 0
            ' Each status line may take up to 20 seconds. A slow stage such as a network
            ' connection therefore does not end the job early.
            mHwConfig.CurrentChannel.ReceiveTimeout = 20000
            If mHwConfig.CurrentChannel.ReadMessage = True Then
                respBytes = mHwConfig.CurrentChannel.GetByteData()
                strData = System.Text.Encoding.ASCII.GetString(respBytes)
                ' The ElseIf chain tests substrings in order and acts only on the first match, so
                ' a line that contains two phrases is handled by the earlier test. When a stage
                ' succeeds, the next stage gets an arrow and every later stage is cleared.
                If strData.Contains("MODEM IS ON") Then
                    picModem.Image = My.Resources.OK
                    picStGPRS.Image = My.Resources.Arrow
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing

                ElseIf strData.Contains("WAITING FOR TURN ON MODEM") Then
                    ' Waiting and restart lines put the arrow back on the modem stage and clear
                    ' every later stage, so a restarted sequence is drawn from the beginning.
                    picModem.Image = My.Resources.Arrow
                    picStGPRS.Image = Nothing
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf strData.Contains("RESTART MODEM") Then
                    picModem.Image = My.Resources.Arrow
                    picStGPRS.Image = Nothing
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf strData.Contains("UNABLE TO TURN ON MODEM") Then
                    ' A modem failure marks the modem stage but leaves the GPRS icon as it was.
                    picModem.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing

                ElseIf strData.Contains(">> CONNECT GPRS COMPLETELY") Then
                    ' Each GPRS failure below marks the GPRS stage and clears the server and
                    ' upload icons. The GPRS icon is then the last one that shows a result.
                    picStGPRS.Image = My.Resources.OK
                    picStServ.Image = My.Resources.Arrow
                    picStUp.Image = Nothing
                ElseIf strData.Contains("UNABLE TO DETECT BAUDRATE") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf strData.Contains("UNABLE TO DETECT SIM") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf strData.Contains("UNABLE TO REGISTER NETWORK") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf strData.Contains(">> CONNECT GPRS FAIL") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf strData.Contains(">> CONNECT GPRS TIME-OUT") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing

                ElseIf strData.Contains("QUERY REMOTE IP FAIL") Then
                    ' Failing to query the remote IP counts as a server-stage failure and clears
                    ' the upload icon.
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing
                ElseIf strData.Contains("QUERY REMOTE IP TIME-OUT") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing

                ElseIf strData.Contains(">> CONNECT SERVER COMPLETELY") Then
                    picStServ.Image = My.Resources.OK
                    picStUp.Image = My.Resources.Arrow
                ElseIf strData.Contains(">> CONNECT SERVER FAIL") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing
                ElseIf strData.Contains(">> CONNECT SERVER TIME-OUT") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing

                ElseIf strData.Contains("SYNCHRONIZE TIME COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    ' A later upload or server error line clears this flag again, so the job is
                    ' then reported as failed.
                    isJobSuccessful = True
                ElseIf strData.Contains("CREATE DEVICE COMPLETELY") Then
                    ' Each of these completion lines marks the upload stage OK and sets the
                    ' success flag.
                    picStUp.Image = My.Resources.OK
                    isJobSuccessful = True
                ElseIf strData.Contains("EDIT DEVICE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    isJobSuccessful = True
                ElseIf strData.Contains("RECORDS COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    isJobSuccessful = True
                ElseIf strData.Contains("DOWNLOAD CONFIG COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    isJobSuccessful = True
                ElseIf strData.Contains("UPLOAD CONFIG COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    isJobSuccessful = True
                ElseIf strData.Contains("UPLOAD LOGFILE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    isJobSuccessful = True

                ElseIf strData.Contains("NO DATA FROM SERVER") Then
                    ' Each failure line from here on marks the upload stage as an error and clears
                    ' the success flag. A success line seen earlier in the same job is therefore
                    ' overridden.
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strData.Contains("PATH FILE IS NOT FOUND") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strData.Contains("SERVER IS FORBIDDEN") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strData.Contains("SERVER IS UNAVAILABLE") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strData.Contains("REDIRECT ERROR") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strData.Contains("SEND DATA FAIL") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strData.Contains("SEND DATA TIME-OUT") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strData.Contains("GROUP NAME IS WRONG") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strData.Contains("GROUP KEY IS WRONG") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strData.Contains("DEVICE IS NOT FOUND") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strData.Contains("CHECK SUM ERROR") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strData.Contains("TAG IS NOT MATCHED") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strData.Contains("DOWNLOAD CONFIG FAIL") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strData.Contains("HTTP ERROR") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                ElseIf strData.Contains("SCRIPT ERROR") Then
                    picStUp.Image = My.Resources._Error
                    isJobSuccessful = False
                End If

                ' Every line read goes to ShowMessage, whether or not it matched one of the
                ' phrases above.
                ShowMessage(strData)
            Else
                ' A failed read shows the channel's error and re-enables the controls. It then
                ' leaves the loop and still reaches the summary and save prompt, with whatever the
                ' flag holds.
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit For
            End If
            ' This tests the line just handled. END OF finishes the job normally and goes on to
            ' the summary. NO DATA TO UPLOAD leaves the handler at once, with no summary and no
            ' save prompt.
            If strData.Contains("END OF") Then
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit For
            ElseIf strData.Contains("NO DATA TO UPLOAD") Then
                btnStartCmd.Enabled = True
                tlsControl.Enabled = True
                Exit Sub
            End If
        Next

        ' The summary names the job from the combo box text and uses the last value of
        ' isJobSuccessful. For example, a SYNCHRONIZE TIME COMPLETELY line followed by SEND DATA
        ' FAIL gives "Upload data fail.".
        Dim strQuestion As String = ""
        If cbxCommand.Text.Contains("Create device") Then
            If isJobSuccessful = True Then
                strQuestion = "Create device completely. "
            Else
                strQuestion = "Create device fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Edit device") Then
            If isJobSuccessful = True Then
                strQuestion = "Edit device completely. "
            Else
                strQuestion = "Edit device fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Upload data") Then
            If isJobSuccessful = True Then
                strQuestion = "Upload data completely. "
            Else
                strQuestion = "Upload data fail. "
            End If

        End If

        strQuestion += "Do you want to save it?"

        ' Answering Yes saves whatever txtCmdResp holds at this point as a .txt file.
        If MessageBox.Show(strQuestion, "Utility", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            Try
                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
                svRec.Filter = "Text Files ( *.txt )|*.txt"

                If svRec.ShowDialog = Windows.Forms.DialogResult.OK Then
                    'Create the log file for writing
                    Dim fileLog As StreamWriter
                    ' With append set to False, an existing file is overwritten rather than
                    ' extended.
                    fileLog = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)
                    fileLog.Write(txtCmdResp.Text)
                    fileLog.Close()
                    MessageBox.Show("Save file completely", "Utility")
                End If

            Catch ex As Exception
                MessageBox.Show("Error! " + ex.Message, "Utility")
            Finally
                ' The Finally block restores the normal cursor after a save, a cancelled dialog or
                ' an error.
                Me.Cursor = System.Windows.Forms.Cursors.Default
            End Try
        End If
    End Sub

#End Region

#Region "Functions/Subs"

    ''' <summary>
    ''' Array.Reverse works in place, so the caller's array is changed, and the same array object is
    ''' returned.
    ''' </summary>
    Public Function ZaldedorResverseByte(ByVal xByte As Byte()) As Byte()
        Array.Reverse(xByte)
        Return xByte
    End Function

    ''' <summary>
    ''' Writes each byte as two uppercase hex digits, in array order. For example, {&amp;H01,
    ''' &amp;HAB} gives "01AB". An empty array gives an empty string.
    ''' </summary>
    Private Function ConvByteToAscii(ByVal xByte() As Byte) As String
        Dim strResult As String = ""
        For i As Integer = 0 To xByte.Length - 1 Step 1
            strResult += xByte(i).ToString("X2")
        Next
        Return strResult
    End Function

    ''' <summary>
    ''' Works like ConvByteToAscii but walks from the last byte to the first, so {&amp;H01,
    ''' &amp;HAB} gives "AB01".
    ''' </summary>
    Private Function ConvByteToAsciiSwap(ByVal xByte() As Byte) As String
        Dim strResult As String = ""
        For i As Integer = xByte.Length - 1 To 0 Step -1
            strResult += xByte(i).ToString("X2")
        Next
        Return strResult
    End Function

    ''' <summary>
    ''' Turns hex text into xByteLength bytes, taking two characters per byte. Any byte whose pair
    ''' starts past the end of the text stays 0. For example, "0A1B" with a length of 3 gives
    ''' {&amp;H0A, &amp;H1B, 0}. Text with an odd number of characters makes Substring throw on the
    ''' last single character.
    ''' </summary>
    Private Function ConvValueAsciiToByte(ByVal xAscii As String, ByVal xByteLength As Integer) As Byte()
        Dim xByteData(xByteLength - 1) As Byte
        Dim indx As Integer
        For i As Integer = 0 To xByteLength - 1 Step 1
            xByteData(i) = 0
            indx = (i * 2)
            If indx < xAscii.Length Then
                ' Adding "&H" lets CByte read the pair as a hex literal. A pair that is not hex
                ' makes the conversion throw.
                xByteData(i) = CByte("&H" + xAscii.Substring(indx, 2))
            End If
        Next
        Return xByteData
    End Function

    ''' <summary>
    ''' Maps the counter type from GetRecordSize to the number of hex characters that ReadInput
    ''' takes from a RINP reply.
    ''' </summary>
    Private Function GetInputReplyLength(ByVal counterType As Byte) As Integer
        Dim counterBytes As Integer = 4

        If (counterType = 0) Then
            counterBytes = 4
        ElseIf (counterType = 1) Then
            counterBytes = 4
        Else
            counterBytes = 8
        End If

        ' The length is in hex characters. There are 32 bytes for six AI/DI floats plus battery
        ' and signal, then two totalizers of counterBytes bytes, at two characters per byte.
        ' Types 0 and 1 give (32+8)*2 = 80, and any other type gives (32+16)*2 = 96.
        Return ((32 + (2 * counterBytes)) * 2)
    End Function

    ''' <summary>
    ''' Reads the current input values and the record counters, and shows them in the form. It sends
    ''' three commands in turn: RCTY through GetRecordSize, then RINP for the values and RNUM for
    ''' the counts. RNUM is sent only when the RINP send succeeds.
    ''' </summary>
    Private Sub ReadInput()
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        Dim sendBytes As Byte()
        Dim len As Integer
        Dim ptr As Integer
        Dim uint_val As UInt32
        Dim float_val As Single
        Dim double_val As Double

        ' The wait cursor is reset only at the end of this sub, on every path that reaches it.
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        'Get Record Size, data type
        GetRecordSize()

        ' GetRecordSize has just refreshed gConterDataType. That value sets the reply length used
        ' below, and its Boolean result is not checked here.
        sendBytes = System.Text.Encoding.ASCII.GetBytes("#FFRINP" + vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 5000
        If mHwConfig.CurrentChannel.SendMessage(sendBytes) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
        Else
            Dim respBytes As Byte() = mHwConfig.CurrentChannel.GetByteData()
            Dim strData As String = System.Text.Encoding.ASCII.GetString(respBytes)

            ' For example, counter type 2 gives 96 characters, which decode into 96 bytes. Only
            ' the first 48 of those bytes carry reply data; the rest stay zero.
            len = GetInputReplyLength(gConterDataType)
            If strData.Contains("RINP>") Then
                Dim byteVals As Byte()
                ' Substring(5, len) expects the reply to begin with the five-character "RINP>"
                ' prefix. It throws if fewer than len characters follow.
                byteVals = ConvValueAsciiToByte(strData.Substring(5, len), len)

                ptr = 0

                'AI1
                float_val = BitConverter.ToSingle(byteVals, ptr)
                ' Each value is a 4-byte Single read in the machine's byte order, which is
                ' little-endian on x86 and x64 Windows. ptr advances by 4 after each one.
                txtAi1Value.Text = float_val.ToString(Format_Point(CInt(numAi1Point.Value)))
                ptr += 4

                'AI2
                float_val = BitConverter.ToSingle(byteVals, ptr)
                txtAi2Value.Text = float_val.ToString(Format_Point(CInt(numAi2Point.Value)))
                ptr += 4

                'AI3
                float_val = BitConverter.ToSingle(byteVals, ptr)
                txtAi3Value.Text = float_val.ToString(Format_Point(CInt(numAi3Point.Value)))
                ptr += 4

                'AI4
                float_val = BitConverter.ToSingle(byteVals, ptr)
                txtAi4Value.Text = float_val.ToString(Format_Point(CInt(numAi4Point.Value)))
                ptr += 4

                'DI1
                float_val = BitConverter.ToSingle(byteVals, ptr)
                txtDi1Value.Text = float_val.ToString(Format_Point(CInt(numDi1Point.Value)))
                ptr += 4

                'DI2
                float_val = BitConverter.ToSingle(byteVals, ptr)
                txtDi2Value.Text = float_val.ToString(Format_Point(CInt(numDi2Point.Value)))
                ptr += 4

                'TOTALIZER_INPUT
                For idx As Integer = 0 To __TOTAL_NUM - 1 Step 1
                    ' Each totalizer's width comes from its own tag's data_type, not from
                    ' gConterDataType. Type 0 is read as UInt32 and type 1 as Single, each taking
                    ' 4 bytes. Any other type is read as an 8-byte Double.
                    If ((CType(bdTagInfo(idx).DataSource, bcTagInfo)).data_type = 0) Then
                        uint_val = BitConverter.ToUInt32(byteVals, ptr)
                        TotalValTxt(idx).Text = uint_val.ToString(Format_Point(CInt(DiPoint(idx).Value)))
                        ptr += 4
                    ElseIf ((CType(bdTagInfo(idx).DataSource, bcTagInfo)).data_type = 1) Then
                        float_val = BitConverter.ToSingle(byteVals, ptr)
                        TotalValTxt(idx).Text = float_val.ToString(Format_Point(CInt(DiPoint(idx).Value)))
                        ptr += 4
                    Else
                        double_val = BitConverter.ToDouble(byteVals, ptr)
                        TotalValTxt(idx).Text = double_val.ToString(Format_Point(CInt(DiPoint(idx).Value)))
                        ptr += 8
                    End If
                Next

                'BATTERY
                float_val = BitConverter.ToSingle(byteVals, ptr)
                ' Battery and signal follow the totalizers and are always shown with the decimal
                ' places given by Format_Point(1).
                txtBattVal.Text = float_val.ToString(Format_Point(1))
                ptr += 4

                'SIGNAL
                float_val = BitConverter.ToSingle(byteVals, ptr)
                txtSignal.Text = float_val.ToString(Format_Point(1))
            End If

            ' The counters use a shorter one-second timeout and are requested even when the RINP
            ' reply lacked its prefix.
            sendBytes = System.Text.Encoding.ASCII.GetBytes("#FFRNUM" + vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If mHwConfig.CurrentChannel.SendMessage(sendBytes) = False Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Else
                respBytes = mHwConfig.CurrentChannel.GetByteData()
                strData = System.Text.Encoding.ASCII.GetString(respBytes)
                If strData.Contains("RNUM>") Then
                    Dim byteVals As Byte()
                    ' Sixteen hex characters give eight data bytes: the record count in bytes 0 to
                    ' 3 and the maximum record count in bytes 4 to 7. Both are read as UInt32.
                    byteVals = ConvValueAsciiToByte(strData.Substring(5, 16), 16)

                    uint_val = BitConverter.ToUInt32(byteVals, 0)
                    txtNumRec.Text = uint_val.ToString()

                    uint_val = BitConverter.ToUInt32(byteVals, 4)
                    txtMaxRec.Text = uint_val.ToString()

                End If

                ' The status text and tmrShowSt are set only when the RNUM send succeeds.
                tlsLabel.Text = "Monitor data completely"
                tmrShowSt.Enabled = True
            End If
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Asks the device for its counter type and record size. It returns False when the send fails,
    ''' when the reply reports an error, or when fewer than four characters follow the "&gt;".
    ''' </summary>
    Private Function GetRecordSize() As Boolean
        Dim Temp_Max_Rec_Size As UInt16
        Dim Temp_conter_Type As Byte
        Dim sendBytes As Byte()

        sendBytes = System.Text.Encoding.ASCII.GetBytes("#FFRCTY" + vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 5000
        If mHwConfig.CurrentChannel.SendMessage(sendBytes) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return False
        End If

        Dim respBytes As Byte() = mHwConfig.CurrentChannel.GetByteData()
        Dim strData As String = System.Text.Encoding.ASCII.GetString(respBytes)
        If strData.Contains("RCTY>ERROR") Then
            Return False
        End If

        ' IndexOf returns -1 when there is no ">", so the whole reply is kept in that case.
        strData = strData.Substring(strData.IndexOf(">") + 1)
        If (strData.Length < 4) Then
            Return False
        End If

        If (strData.EndsWith(vbCr)) Then
            strData = strData.Remove(strData.Length - 1)
        End If

        ' The character count is passed as the byte count, so only the first half of the array
        ' holds decoded bytes. For example, "0240" gives {&H02, &H40, 0, 0}, which means counter
        ' type 2 and a record size of 64.
        Dim byteVals As Byte() = ConvValueAsciiToByte(strData, strData.Length)

        Temp_conter_Type = byteVals(0)
        Temp_Max_Rec_Size = byteVals(1)

        ' The globals are written only here at the end, so any early return keeps their previous
        ' values.
        gMax_Rec_Size = Temp_Max_Rec_Size
        ' Both values come from single bytes, so the record size can be at most 255 even though it
        ' is held in a UInt16.
        gConterDataType = Temp_conter_Type

        Return True
    End Function

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        ReadInput()
    End Sub

    ''' <summary>
    ''' Downloads total records from the device into a CSV file. Each line ends with a carriage
    ''' return only. It returns False with a message in strResp on any failure, and then the file is
    ''' left with only what was written so far.
    ''' </summary>
    Public Function SaveFileCSV(ByVal FileName As String, ByRef strResp As String, ByVal total As Integer) As Boolean
        Dim fstr As FileStream
        Dim fbuf As Byte()
        Dim tbuf As Byte()
        Dim str As String
        Dim sendBytes As Byte()

        Dim strLine As String

        ' Bytes expected per record, derived from the size read by GetRecordSize. For example, a
        ' gMax_Rec_Size of 64 gives 67 bytes per record.
        mDownloadRecordSize = gMax_Rec_Size - 4 + 7
        fstr = Nothing
        Try
            ' Both buffers hold 256 bytes. If a header or record line is longer than that,
            ' GetBytes throws and the Catch returns False.
            ReDim fbuf(255)
            ReDim tbuf(255)

            Dim byteVals As Byte()
            byteVals = BitConverter.GetBytes(0)
            str = ConvByteToAscii(byteVals)
            ' BitConverter.GetBytes(0) gives four zero bytes, so the command carries the index as
            ' "00000000". Only a reply containing BINM>ERROR counts as a failure.
            sendBytes = System.Text.Encoding.ASCII.GetBytes("#FFBINM" + str + vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000

            If mHwConfig.CurrentChannel.SendMessage(sendBytes) = False Then
                strResp = mHwConfig.CurrentChannel.ErrMessage
                Return False
            End If

            Dim respBytes As Byte() = mHwConfig.CurrentChannel.GetByteData()
            str = System.Text.Encoding.ASCII.GetString(respBytes)
            If str.Contains("BINM>ERROR") Then
                strResp = "Index of record is error"
                Return False
            End If

            ' FileMode.Create replaces any existing file. The file is opened only after the device
            ' has accepted the index, so a rejected index leaves an existing file untouched.
            fstr = File.Open(FileName, FileMode.Create)

            ' Header columns follow the same order as the record decode below: checked AI names,
            ' then checked DI names, then checked tags 0 to 3.
            strLine = "DATE,TIME"
            For idx As Integer = 0 To __AI_NUM - 1 Step 1
                If (chkAiCtrls(idx).Checked = True) Then
                    strLine &= "," + txtAiNames(idx).Text
                End If
            Next
            For idx As Integer = 0 To __DI_NUM - 1 Step 1
                If (chkDiCtrls(idx).Checked = True) Then
                    strLine &= "," + txtDiNames(idx).Text
                End If
            Next
            'For dataType total of each channel
            For idx As Integer = 0 To 3 Step 1
                If (chkTagEn(idx).Checked = True) Then
                    strLine &= "," + TagName(idx).Text
                End If
            Next

            strLine &= vbCr
            System.Text.Encoding.ASCII.GetBytes(strLine, 0, strLine.Length, tbuf, 0)

            ' The line's bytes are copied from tbuf into fbuf and written from fbuf. Only
            ' strLine.Length bytes go to the file, so stale bytes from longer earlier lines are
            ' never written.
            Array.ConstrainedCopy(tbuf, 0, fbuf, 0, strLine.Length)
            fstr.Write(fbuf, 0, strLine.Length)

            Dim Record_buf() As Byte
            Dim batchBytes As Integer
            Dim recordsLeft As Integer
            Dim recordsRequested As UInt16
            Dim downloadedBytes As Integer = 0
            Dim totalBytes As Integer
            Dim recordsWritten As Integer
            Dim DDD As Integer
            Dim MMM As Integer
            Dim YYY As Integer
            Dim hh As Integer
            Dim mm As Integer
            Dim ss As Integer
            Dim sampleValue As Single
            Dim ptr As Integer

            progressBar.Value = 0
            progressBar.Visible = True

            ' totalBytes covers the whole download and scales the progress bar across every chunk.
            totalBytes = total * mDownloadRecordSize
            downloadedBytes = 0
            recordsLeft = total
            Do
                ' Each request asks for at most 32768 records, sent as four hex digits. For
                ' example, a total of 40000 is sent as "8000" and then "1C40", which is 7232
                ' records.
                If recordsLeft > 32768 Then
                    recordsRequested = 32768
                Else
                    recordsRequested = CUShort(recordsLeft)
                End If

                str = recordsRequested.ToString("X4")

                sendBytes = System.Text.Encoding.ASCII.GetBytes("#FFRRE2" + str + vbCr)
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                batchBytes = recordsRequested * mDownloadRecordSize

                Dim isReading As Boolean = True
                Dim readbytes As Integer = 0
                Dim bytesRead As Integer
                ' The device is read here straight from the serial port rather than through
                ' SendMessage. A channel that is not a bcChannelUSB fails the cast, and the Catch
                ' reports it.
                Dim comPort As System.IO.Ports.SerialPort = CType(mHwConfig.CurrentChannel, MELVANEX.bcChannelUSB).COMPort
                ' Bytes left over from earlier traffic are discarded before the request is
                ' written, so they cannot land at the start of Record_buf.
                If comPort.BytesToRead > 0 Then
                    comPort.ReadExisting()
                End If
                comPort.Write(sendBytes, 0, sendBytes.Length)
                ' An upper bound of batchBytes gives one spare byte beyond the data.
                ReDim Record_buf(batchBytes)
                ' This polls every 10 ms and ends when exactly batchBytes bytes have arrived. It
                ' throws when no byte arrives within 1000 ms.
                Dim lastDataTime As DateTime = DateTime.Now
                While (isReading = True)
                    bytesRead = comPort.BytesToRead
                    ' Reads only what is already waiting, at the current offset. If more bytes
                    ' arrive than the buffer has room for, Read throws and the download ends
                    ' through the Catch.
                    bytesRead = comPort.Read(Record_buf, readbytes, bytesRead)
                    If bytesRead > 0 Then
                        lastDataTime = DateTime.Now
                    ElseIf (DateTime.Now - lastDataTime).TotalMilliseconds > 1000 Then
                        Throw New Exception("Download timeout")
                    End If
                    readbytes += bytesRead
                    downloadedBytes += bytesRead
                    ' downloadedBytes counts bytes over all chunks, so the bar fills once for the
                    ' whole download rather than once per chunk.
                    progressBar.Value = CInt(downloadedBytes * progressBar.Maximum / totalBytes)
                    tlsLabel.Text = "Download " + downloadedBytes.ToString + " of " + totalBytes.ToString + " Bytes"

                    Thread.Sleep(10)
                    If (readbytes = batchBytes) Then
                        isReading = False
                    End If
                End While
                ptr = 0
                ' Decodes the chunk one record at a time. Each record starts with a 7-byte
                ' timestamp: a 2-byte year, then one byte each for month, day, hour, minute and
                ' second.
                While (recordsRequested > 0)
                    YYY = BitConverter.ToUInt16(Record_buf, ptr)
                    ptr += 2

                    MMM = Record_buf(ptr)
                    ptr += 1

                    DDD = Record_buf(ptr)
                    ptr += 1

                    ' The date is written day first, as DD/MM/YYYY. Day and month are padded to
                    ' two digits, and the year is not padded.
                    strLine = DDD.ToString("00") + "/" + MMM.ToString("00") + "/" + CStr(YYY) + ","
                    hh = Record_buf(ptr)
                    ptr += 1

                    strLine += hh.ToString("00") + ":"
                    mm = Record_buf(ptr)
                    ptr += 1

                    strLine += mm.ToString("00") + ":"
                    ss = Record_buf(ptr)
                    ptr += 1

                    strLine += ss.ToString("00")

                    'AIN
                    For idx As Integer = 0 To __AI_NUM - 1 Step 1
                        ' The AI and DI loops step ptr past every channel's 4-byte slot. A channel
                        ' that is not checked is skipped in the output but still consumes its
                        ' bytes.
                        If (chkAiCtrls(idx).Checked = True) Then
                            sampleValue = BitConverter.ToSingle(Record_buf, ptr)
                            strLine += "," + sampleValue.ToString(Format_Point(numAiPoints(idx).Value))
                        End If
                        ptr += 4
                    Next
                    'DIN
                    For idx As Integer = 0 To __DI_NUM - 1 Step 1
                        If (chkDiCtrls(idx).Checked = True) Then
                            sampleValue = BitConverter.ToSingle(Record_buf, ptr)
                            strLine += "," + sampleValue.ToString(Format_Point(numDiPoints(idx).Value))
                        End If
                        ptr += 4
                    Next

                    For idx As Integer = 0 To 3 Step 1
                        ' A tag field moves ptr only when its box is checked, unlike the AI and DI
                        ' loops above. For totalizers, the decimal places come from numDiPoints at
                        ' the same index.
                        If (chkTagEn(idx).Checked = True) Then
                            Dim decimals As Integer = 0
                            Dim temp_float_val As Single = 0.0

                            If ((idx >= 0) And (idx < __TOTAL_NUM)) Then
                                decimals = numDiPoints(idx).Value
                                ' Type 0 is read as UInt32 and type 1 as Single, each taking 4
                                ' bytes, and type 2 is a Double taking 8 bytes. Any other type
                                ' adds no column and leaves ptr unchanged.
                                Select Case ((CType(bdTagInfo(idx).DataSource, bcTagInfo)).data_type)
                                    Case 0
                                        Dim uint_val As UInt32
                                        uint_val = BitConverter.ToUInt32(Record_buf, ptr)
                                        strLine += "," + uint_val.ToString(Format_Point(decimals))
                                        ptr += 4
                                    Case 1
                                        Dim float_val_1 As Single
                                        float_val_1 = BitConverter.ToSingle(Record_buf, ptr)
                                        strLine += "," + float_val_1.ToString(Format_Point(decimals))
                                        ptr += 4
                                    Case 2
                                        Dim double_val As Double
                                        double_val = BitConverter.ToDouble(Record_buf, ptr)
                                        strLine += "," + double_val.ToString(Format_Point(decimals))
                                        ptr += 8
                                End Select
                            ElseIf (idx = 2) Then
                                'battery
                                decimals = 1
                                ' These branches are reached only when idx is at or past
                                ' __TOTAL_NUM. Index 2 is read as battery with one decimal place,
                                ' and index 3 as signal with two.
                                temp_float_val = BitConverter.ToSingle(Record_buf, ptr)
                                strLine += "," + temp_float_val.ToString(Format_Point(decimals))
                                ptr += 4

                            ElseIf (idx = 3) Then
                                'signal
                                decimals = 2
                                temp_float_val = BitConverter.ToSingle(Record_buf, ptr)
                                strLine += "," + temp_float_val.ToString(Format_Point(decimals))
                                ptr += 4
                            End If

                        End If

                    Next

                    strLine += vbCr
                    System.Text.Encoding.ASCII.GetBytes(strLine, 0, strLine.Length, tbuf, 0)

                    Array.ConstrainedCopy(tbuf, 0, fbuf, 0, strLine.Length)
                    fstr.Write(fbuf, 0, strLine.Length)

                    ' recordsRequested reaching zero ends this chunk, and the Do loop then asks
                    ' for the next chunk with the reduced recordsLeft.
                    recordsLeft -= 1
                    recordsRequested -= 1
                    ' recordsWritten counts records written across all chunks, and reaching total is
                    ' the only way out of the Do loop.
                    recordsWritten += 1
                    If recordsWritten >= total Then
                        Exit Do
                    End If
                End While

            Loop

            ' The file is closed only here or in the Catch. A successful return always follows a
            ' full pass over total records.
            fstr.Close()
            Return True

        Catch ex As Exception
            ' fstr is still Nothing if the failure came before File.Open, so it is closed only
            ' when it was opened.
            If Not IsNothing(fstr) Then
                fstr.Close()
            End If
            strResp = ex.Message
            Return False
        End Try

    End Function
#End Region

End Class
