' Lets the user edit a device's network settings and run one modem command over the USB channel of
' a CL32 object, showing the device's progress reports as they arrive. The caller passes the CL32
' through the property, which reloads the bound network data and copies the unbound fields into
' text boxes. Closing the form copies those text boxes back and calls UpdateRegData. Starting a
' command sends a short ASCII request and waits for an acknowledgement. It then reads reports
' until an end marker, turning each known report into a status icon in a row of four picture
' boxes, and offers to save the collected log to a text file.
Imports MELVANEX

Public Class ModemForm

    Private mGarveFen As bpGarveFen
    Private mModelConfig As ModelConfig

    ''' <summary>
    ''' Holds the device object that every handler reaches through. Load, Close and the command
    ''' button all dereference it, so the CL32 property must be set before the form is shown or a
    ''' NullReferenceException follows.
    ''' </summary>
    Private WithEvents mHwConfig As CL32

    ''' <summary>
    ''' Stores the two references as given; the result is always True.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As bpGarveFen, ByVal xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        Return True
    End Function

    ''' <summary>
    ''' Assigning a device refreshes the network binding and the unbound text boxes at once. When
    ''' the device has no channel, the command button and list are disabled, since the click handler
    ''' cannot send anything without CurrentChannel.
    ''' </summary>
    Property CL32() As CL32
        Set(ByVal value As CL32)
            mHwConfig = value
            Me.RefreshAllBindingSource()
            Me.GetFromNonBindingData()
            If mHwConfig.CurrentChannel Is Nothing Then
                btnStartCmd.Enabled = False
                cbxCommand.Enabled = False
            End If
        End Set
        Get
            Return mHwConfig
        End Get
    End Property

    ''' <summary>
    ''' ResetCurrentItem makes bound controls re-read the current item of the network binding
    ''' source, so values changed in code since binding appear on the form.
    ''' </summary>
    Private Sub RefreshAllBindingSource()
        mHwConfig.MainDisp.BscNetworkInfo.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Copies the five values that are not data-bound from the DataSource objects into text boxes.
    ''' Each cast assumes BscNetworkInfo holds a bcNetworkInfo and BscAiCalInfo a bcAICalInfo; any
    ''' other object type throws InvalidCastException.
    ''' </summary>
    Private Sub GetFromNonBindingData()
        txtAccessPoint.Text = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Access_Point_Name
        txtUser.Text = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).User_Name
        txtPassword.Text = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Password
        txtScript.Text = CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Script

        txtNTPServer.Text = CType(mHwConfig.MainDisp.BscAiCalInfo.DataSource, bcAICalInfo).NTP_Server
    End Sub

    ''' <summary>
    ''' Inverse of GetFromNonBindingData, writing the text boxes back into the same objects. It runs
    ''' only when the form closes, so edits to these five fields reach the data at that point and
    ''' not before.
    ''' </summary>
    Private Sub SetToNonBindingData()
        CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Access_Point_Name = txtAccessPoint.Text
        CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).User_Name = txtUser.Text
        CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Password = txtPassword.Text
        CType(mHwConfig.MainDisp.BscNetworkInfo.DataSource, bcNetworkInfo).Script = txtScript.Text

        CType(mHwConfig.MainDisp.BscAiCalInfo.DataSource, bcAICalInfo).NTP_Server = txtNTPServer.Text
    End Sub

    ''' <summary>
    ''' Appends a report exactly as received, without adding a line break, then moves the caret to
    ''' the end so ScrollToCaret keeps the newest text in view.
    ''' </summary>
    Private Sub ShowMessage(ByVal msg As String)
        txtCmdResp.Text += msg
        txtCmdResp.SelectionStart = Len(txtCmdResp.Text)
        txtCmdResp.ScrollToCaret()
        ' The read loop in the click handler runs on the UI thread and blocks for up to 20 seconds
        ' per read. This explicit Refresh lets each report and icon change paint before the next
        ' wait.
        Me.Refresh()
    End Sub

    Private Sub btnStartCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartCmd.Click
        ' Clears the log and the four icons of the progress row (modem, GPRS, server, final step)
        ' so each run starts from a blank state.
        txtCmdResp.Text = ""
        picModem.Image = Nothing
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing

        ' A missing channel and a closed one get the same message. Both checks run before any
        ' prompt, so nothing is sent without a connection.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        If Not mHwConfig.CurrentChannel.Connected Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        Dim msg As String = ""

        ' Matching uses Contains on the combo text, so any entry whose text includes one of these
        ' phrases selects that command. Text that matches none ends the handler silently.
        If cbxCommand.Text.Contains("Synchronize current time") Then
            msg = "Do you want to synchronize time?"
        ElseIf cbxCommand.Text.Contains("Download config file from server") Then
            msg = "Do you want to download config file?"
        ElseIf cbxCommand.Text.Contains("Upload config file to server") Then
            msg = "Do you want to upload config file?"
        ElseIf cbxCommand.Text.Contains("Upload log file to server") Then
            msg = "Do you want to upload log file?"
        ElseIf cbxCommand.Text.Contains("Set up modem") Then
            msg = "Do you want to set up modem?"
        Else
            Exit Sub
        End If
        If MessageBox.Show(msg, "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Dim sendBuf() As Byte
        Dim recBuf() As Byte

        ' The same phrase order picks the fixed command string for the chosen entry. Adding a
        ' command means adding a branch here, in the confirmation chain above and in the
        ' result-message chain below.
        If cbxCommand.Text.Contains("Synchronize current time") Then
            ' Each command is sent as ASCII text ending in a carriage return (vbCr).
            sendBuf = System.Text.Encoding.ASCII.GetBytes("#FFSNTM" & vbCr)
        ElseIf cbxCommand.Text.Contains("Download config file from server") Then
            sendBuf = System.Text.Encoding.ASCII.GetBytes("#FFDCFG" & vbCr)
        ElseIf cbxCommand.Text.Contains("Upload config file to server") Then
            sendBuf = System.Text.Encoding.ASCII.GetBytes("#FFUCFG" & vbCr)
        ElseIf cbxCommand.Text.Contains("Upload log file to server") Then
            sendBuf = System.Text.Encoding.ASCII.GetBytes("#FFULOG" & vbCr)
        ElseIf cbxCommand.Text.Contains("Set up modem") Then
            sendBuf = System.Text.Encoding.ASCII.GetBytes("#FFSAPN" & vbCr)
        Else
            Exit Sub
        End If

        ' The one-second timeout applies to the acknowledgement only; the progress loop raises it
        ' to 20 seconds for each report.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(sendBuf) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If

        ' The acknowledgement is decoded as ASCII. A reply containing OK disables the button for
        ' the run; BUSY or anything else shows a message and returns with the button still
        ' enabled.
        recBuf = mHwConfig.CurrentChannel.GetByteData
        Dim status As String = System.Text.Encoding.ASCII.GetString(recBuf)

        If status.Contains("OK") Then
            btnStartCmd.Enabled = False
        ElseIf status.Contains("BUSY") Then
            MessageBox.Show("Modem is busy, please start later", "Utility")
            Exit Sub
        Else
            MessageBox.Show("Modem is error", "Utility")
            Exit Sub
        End If

        Dim bSuccess As Boolean = False

        ' Arrow marks the stage in progress, OK a finished stage and _Error a failed one. The
        ' modem stage starts as in progress.
        picModem.Image = My.Resources.Arrow

        ' Step 0 never advances the counter, so this loop repeats until an Exit For or Exit Sub
        ' runs. That happens after a failed read, an END OF marker or NO DATA TO UPLOAD.
        For i As Integer = 0 To 1 Step 0
            mHwConfig.CurrentChannel.ReceiveTimeout = 20000
            If mHwConfig.CurrentChannel.ReadMessage Then
                recBuf = mHwConfig.CurrentChannel.GetByteData
                status = System.Text.Encoding.ASCII.GetString(recBuf)
                ' Each report is tested against one chain of Contains checks, and only the first
                ' match counts. A text block carrying two markers therefore updates the icons for
                ' the earlier branch only. A stage turning OK sets the next stage to Arrow and
                ' clears later ones, while an error clears the stages after it. Unknown text
                ' changes no icon but is still logged.
                If status.Contains("MODEM IS ON") Then
                    picModem.Image = My.Resources.OK
                    picStGPRS.Image = My.Resources.Arrow
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf status.Contains("WAITING FOR TURN ON MODEM") Then
                    picModem.Image = My.Resources.Arrow
                    picStGPRS.Image = Nothing
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf status.Contains("RESTART MODEM") Then
                    picModem.Image = My.Resources.Arrow
                    picStGPRS.Image = Nothing
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf status.Contains("UNABLE TO TURN ON MODEM") Then
                    picModem.Image = My.Resources._Error
                    picStGPRS.Image = Nothing
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf status.Contains(">> CONNECT GPRS COMPLETELY") Then
                    picStGPRS.Image = My.Resources.OK
                    picStServ.Image = My.Resources.Arrow
                    picStUp.Image = Nothing
                ElseIf status.Contains("UNABLE TO DETECT BAUDRATE") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf status.Contains("UNABLE TO DETECT SIM") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf status.Contains("UNABLE TO REGISTER NETWORK") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf status.Contains(">> CONNECT GPRS FAIL") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf status.Contains(">> CONNECT GPRS TIME-OUT") Then
                    picStGPRS.Image = My.Resources._Error
                    picStServ.Image = Nothing
                    picStUp.Image = Nothing
                ElseIf status.Contains("QUERY REMOTE IP FAIL") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing
                ElseIf status.Contains("QUERY REMOTE IP TIME-OUT") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing
                ElseIf status.Contains(">> CONNECT SERVER COMPLETELY") Then
                    picStServ.Image = My.Resources.OK
                    picStUp.Image = My.Resources.Arrow
                ElseIf status.Contains(">> CONNECT SERVER FAIL") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing
                ElseIf status.Contains(">> CONNECT SERVER TIME-OUT") Then
                    picStServ.Image = My.Resources._Error
                    picStUp.Image = Nothing
                ElseIf status.Contains("SYNCHRONIZE TIME COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    bSuccess = True
                ElseIf status.Contains("CREATE DEVICE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    bSuccess = True
                ElseIf status.Contains("EDIT DEVICE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    bSuccess = True
                ElseIf status.Contains("RECORDS COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    bSuccess = True
                ElseIf status.Contains("DOWNLOAD CONFIG COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    bSuccess = True
                ElseIf status.Contains("UPLOAD CONFIG COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    bSuccess = True
                ElseIf status.Contains("UPLOAD LOGFILE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    bSuccess = True
                ElseIf status.Contains("NO DATA FROM SERVER") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                ElseIf status.Contains("PATH FILE IS NOT FOUND") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                ElseIf status.Contains("SERVER IS FORBIDDEN") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                ElseIf status.Contains("SERVER IS UNAVAILABLE") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                ElseIf status.Contains("REDIRECT ERROR") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                ElseIf status.Contains("SEND DATA FAIL") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                ElseIf status.Contains("SEND DATA TIME-OUT") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                ElseIf status.Contains("GROUP NAME IS WRONG") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                ElseIf status.Contains("GROUP KEY IS WRONG") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                ElseIf status.Contains("DEVICE IS NOT FOUND") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                ElseIf status.Contains("CHECK SUM ERROR") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                ElseIf status.Contains("TAG IS NOT MATCHED") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                ElseIf status.Contains("DOWNLOAD CONFIG FAIL") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                ElseIf status.Contains("HTTP ERROR") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                ElseIf status.Contains("SCRIPT ERROR") Then
                    picStUp.Image = My.Resources._Error
                    bSuccess = False
                End If
                ShowMessage(status)
            Else
                ' A failed read shows the channel's error, re-enables the button and leaves the
                ' loop with bSuccess as it stood. The result message and save prompt still follow.
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                btnStartCmd.Enabled = True
                Exit For
            End If
            ' This is checked after the report is logged, on the same text, so a block holding
            ' both a result and END OF is shown and scored before the loop ends.
            If status.Contains("END OF") Then
                btnStartCmd.Enabled = True
                Exit For
            ElseIf status.Contains("NO DATA TO UPLOAD") Then
                btnStartCmd.Enabled = True
                Exit Sub
            End If
        Next

        ' Only the four server commands build a result text. For Set up modem, msg stays empty, so
        ' the prompt only asks whether to save.
        msg = ""

        If cbxCommand.Text.Contains("Synchronize current time") Then
            If bSuccess Then
                msg = "Synchronize time completely. "
            Else
                msg = "Synchronize time fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Download config file from server") Then
            If bSuccess Then
                msg = "Download config file completely. "
            Else
                msg = "Download config file fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Upload config file to server") Then
            If bSuccess Then
                msg = "Upload config file completely. "
            Else
                msg = "Upload config file fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Upload log file to server") Then
            If bSuccess Then
                msg = "Upload log file completely. "
            Else
                msg = "Upload log file fail. "
            End If
        End If

        ' Saves the whole log from txtCmdResp, not just the last report.
        If MessageBox.Show(msg & "Do you want to save it?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            Try
                Me.Cursor = Cursors.WaitCursor
                svRec.Filter = "Text Files ( *.txt )|*.txt"
                If svRec.ShowDialog = Windows.Forms.DialogResult.OK Then

                    'Save file
                    Dim objWriter As IO.StreamWriter
                    ' The False argument overwrites an existing file instead of appending to it.
                    objWriter = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)

                    ' Write string to file
                    objWriter.Write(txtCmdResp.Text)
                    ' Close file
                    objWriter.Close()

                    MessageBox.Show("Save file completely", "Utility")
                End If
            Catch ex As Exception
                MessageBox.Show("Error! " & ex.Message, "Utility")
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If

    End Sub

    ''' <summary>
    ''' This repeats the reload done by the CL32 setter, so the fields reflect the data at the time
    ''' the form is shown.
    ''' </summary>
    Private Sub ModemForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.RefreshAllBindingSource()
        Me.GetFromNonBindingData()

        ' Clears any log and icons left from an earlier showing of the form.
        txtCmdResp.Text = ""
        picModem.Image = Nothing
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing
    End Sub

    Private Sub ModemForm_Close(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.FormClosing
        ' The text boxes are copied into the data objects before UpdateRegData is called, so that
        ' call runs with the user's edits already in place. This happens whether or not a command
        ' was started.
        Me.SetToNonBindingData()

        mHwConfig.UpdateRegData()
    End Sub
End Class
