' Runs a modem job on a connected device from a dialog. The user picks a command and confirms it,
' and the form sends a short ASCII code over the hardware configuration's current channel. It then
' reads progress messages and shows each stage as an icon in four picture boxes that form a chain:
' modem, GPRS, server, upload. The CL29 property setter and the Load event copy configuration
' values into the text boxes, and FormClosing writes them back and persists them, so CL29 must be
' assigned before the form loads or closes. When the read loop ends, the user may save the
' collected response log to a text file.
Imports MELVANEX

Public Class ModemForm

    Private mGarveFen As bpGarveFen
    Private mModelConfig As ModelConfig
    ''' <summary>
    ''' Hardware configuration that supplies the MainDisp binding sources and CurrentChannel; the
    ''' setter, Load, Close and click handlers dereference it without a null check.
    ''' </summary>
    Private WithEvents mHwConfig As CL29

    ''' <summary>
    ''' Only stores the two references and always returns True.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As bpGarveFen, ByVal xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig

        Return True
    End Function

    Public Property CL29() As CL29
        Get
            Return mHwConfig
        End Get
        Set(value As CL29)
            mHwConfig = value
            RefreshAllBindingSource()

            GetFromNonBindingData()

            If mHwConfig.CurrentChannel Is Nothing Then
                btnStartCmd.Enabled = False
                cbxCommand.Enabled = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Makes controls bound to BscNetworkInfo re-read its current item so they show the newly
    ''' assigned configuration; BscAiCalInfo is not reset here.
    ''' </summary>
    Private Sub RefreshAllBindingSource()
        With mHwConfig
            .MainDisp.BscNetworkInfo.ResetCurrentItem()
        End With
    End Sub

    ''' <summary>
    ''' Copies fields that are not data-bound from the two binding sources' data objects into text
    ''' boxes. SetToNonBindingData does the exact reverse, so a field added here must also be added
    ''' there.
    ''' </summary>
    Private Sub GetFromNonBindingData()
        With mHwConfig
            txtAccessPoint.Text = .MainDisp.BscNetworkInfo.DataSource.Access_Point_Name
            txtUser.Text = .MainDisp.BscNetworkInfo.DataSource.User_Name
            txtPassword.Text = .MainDisp.BscNetworkInfo.DataSource.Password
            txtScript.Text = .MainDisp.BscNetworkInfo.DataSource.Script
            txtNTPServer.Text = .MainDisp.BscAiCalInfo.DataSource.NTP_Server
        End With
    End Sub

    ''' <summary>
    ''' Called on FormClosing before UpdateRegData, so text box edits reach the data objects before
    ''' they are persisted.
    ''' </summary>
    Private Sub SetToNonBindingData()
        With mHwConfig
            .MainDisp.BscNetworkInfo.DataSource.Access_Point_Name = txtAccessPoint.Text
            .MainDisp.BscNetworkInfo.DataSource.User_Name = txtUser.Text
            .MainDisp.BscNetworkInfo.DataSource.Password = txtPassword.Text
            .MainDisp.BscNetworkInfo.DataSource.Script = txtScript.Text
            .MainDisp.BscAiCalInfo.DataSource.NTP_Server = txtNTPServer.Text
        End With
    End Sub

    ''' <summary>
    ''' Appends msg with no separator, so any line breaks come from the device data. Moving the
    ''' caret to the end and scrolling keeps the newest text visible. Refresh forces a repaint
    ''' because the click handler keeps the UI thread busy in its read loop, and the form would not
    ''' otherwise redraw until the job ends.
    ''' </summary>
    Private Sub ShowMessage(ByVal msg As String)
        txtCmdResp.Text &= msg
        txtCmdResp.SelectionStart = Len(txtCmdResp.Text)
        txtCmdResp.ScrollToCaret()
        Me.Refresh()
    End Sub

    Private Sub btnStartCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartCmd.Click
        Dim confirmText As String
        Dim jobCompleted As Boolean
        Dim sendBuf As Byte()
        Dim recBuf As Byte()
        Dim txt As String
        Dim status As String

        ' The previous output and icons are cleared before the connection checks, so even a
        ' refused start leaves an empty panel.
        txtCmdResp.Text = ""

        picModem.Image = Nothing
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing

        ' Both a missing channel and a disconnected one stop here with the same message.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        ' Send command to setup modem
        confirmText = ""
        ' Contains means the combo text only has to include the phrase, and an unmatched command
        ' exits silently. The same five phrases are tested again below to choose the bytes, so
        ' both chains must list them identically.
        If cbxCommand.Text.Contains("Synchronize current time") Then
            confirmText = "Do you want to synchronize time?"
        ElseIf cbxCommand.Text.Contains("Download config file from server") Then
            confirmText = "Do you want to download config file?"
        ElseIf cbxCommand.Text.Contains("Upload config file to server") Then
            confirmText = "Do you want to upload config file?"
        ElseIf cbxCommand.Text.Contains("Upload log file to server") Then
            confirmText = "Do you want to upload log file?"
        ElseIf cbxCommand.Text.Contains("Set up modem") Then
            confirmText = "Do you want to set up modem?"
        Else
            Exit Sub
        End If

        If MessageBox.Show(confirmText, "Utility", MessageBoxButtons.YesNo) = DialogResult.No Then
            Exit Sub
        End If

        If cbxCommand.Text.Contains("Synchronize current time") Then
            ' Each command is a seven-character ASCII code plus a carriage return, for example
            ' "#FFSNTM" and vbCr give eight bytes.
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

        ' The one-second timeout covers only the reply to the command, which GetByteData returns
        ' right after SendMessage succeeds.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(sendBuf) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If
        recBuf = mHwConfig.CurrentChannel.GetByteData()
        status = System.Text.Encoding.ASCII.GetString(recBuf)
        ' Any reply containing "OK" starts the job and disables the button until the loop ends.
        ' "BUSY" or any other reply aborts with the button left as it was.
        If status.Contains("OK") Then
            btnStartCmd.Enabled = False

        ElseIf status.Contains("BUSY") Then
            MessageBox.Show("Modem is busy, please start later", "Utility")
            Return
        Else
            MessageBox.Show("Modem is error", "Utility")
            Return
        End If

        jobCompleted = False
        ' Get picture box status
        picModem.Image = My.Resources.Arrow
        ' Loops until a read fails or a message contains "END OF" or "NO DATA TO UPLOAD". Each
        ' read waits up to 20 seconds. The branches are tried in order, and only the first phrase
        ' that matches a message is acted on.
        While (1)
            mHwConfig.CurrentChannel.ReceiveTimeout = 20000
            If mHwConfig.CurrentChannel.ReadMessage() Then
                recBuf = mHwConfig.CurrentChannel.GetByteData()
                status = System.Text.Encoding.ASCII.GetString(recBuf)

                ' A stage's success marks it OK and puts the arrow on the next stage. A failure
                ' marks the stage as an error and clears every later stage; for example, "UNABLE
                ' TO DETECT SIM" sets GPRS to error and blanks server and upload.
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

                    'Connect GPRS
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

                    'Connect server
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
                    ' jobCompleted means the final stage succeeded. Any completion message sets it.
                    jobCompleted = True

                ElseIf status.Contains("CREATE DEVICE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    jobCompleted = True

                ElseIf status.Contains("EDIT DEVICE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    jobCompleted = True

                ElseIf status.Contains("RECORDS COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    jobCompleted = True

                ElseIf status.Contains("DOWNLOAD CONFIG COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    jobCompleted = True

                ElseIf status.Contains("UPLOAD CONFIG COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    jobCompleted = True

                ElseIf status.Contains("UPLOAD LOGFILE COMPLETELY") Then
                    picStUp.Image = My.Resources.OK
                    jobCompleted = True

                ElseIf status.Contains("NO DATA FROM SERVER") Then
                    picStUp.Image = My.Resources._Error

                ElseIf status.Contains("PATH FILE IS NOT FOUND") Then
                    picStUp.Image = My.Resources._Error

                ElseIf status.Contains("SERVER IS FORBIDDEN") Then
                    picStUp.Image = My.Resources._Error

                ElseIf status.Contains("SERVER IS UNAVAILABLE") Then
                    picStUp.Image = My.Resources._Error

                ElseIf status.Contains("REDIRECT ERROR") Then
                    picStUp.Image = My.Resources._Error

                ElseIf status.Contains("SEND DATA FAIL") Then
                    picStUp.Image = My.Resources._Error

                ElseIf status.Contains("SEND DATA TIME-OUT") Then
                    picStUp.Image = My.Resources._Error

                ElseIf status.Contains("GROUP NAME IS WRONG") Then
                    picStUp.Image = My.Resources._Error

                ElseIf status.Contains("GROUP KEY IS WRONG") Then
                    picStUp.Image = My.Resources._Error

                ElseIf status.Contains("DEVICE IS NOT FOUND") Then
                    picStUp.Image = My.Resources._Error

                ElseIf status.Contains("CHECK SUM ERROR") Then
                    picStUp.Image = My.Resources._Error

                ElseIf status.Contains("TAG IS NOT MATCHED") Then
                    picStUp.Image = My.Resources._Error

                ElseIf status.Contains("DOWNLOAD CONFIG FAIL") Then
                    picStUp.Image = My.Resources._Error

                ElseIf status.Contains("HTTP ERROR") Then
                    picStUp.Image = My.Resources._Error

                ElseIf status.Contains("SCRIPT ERROR") Then
                    picStUp.Image = My.Resources._Error

                End If
                ShowMessage(status)
            Else
                ' A failed read, such as 20 seconds with no data, shows the channel error and
                ' re-enables the button. It then falls through to the result prompt with
                ' jobCompleted as it stands.
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                btnStartCmd.Enabled = True
                Exit While
            End If

            ' This is tested after ShowMessage, so the closing message is still appended to the
            ' log.
            If status.Contains("END OF") Then
                btnStartCmd.Enabled = True
                Exit While
            End If

            ' Leaves the handler entirely, skipping the result and save prompts.
            If status.Contains("NO DATA TO UPLOAD") Then
                btnStartCmd.Enabled = True
                Exit Sub
            End If

        End While

        ' "Set up modem" has no branch here, so txt stays empty and the prompt reads only "Do you
        ' want to save it?".
        txt = ""
        If cbxCommand.Text.Contains("Synchronize current time") Then
            If jobCompleted Then
                txt = "Synchronize time completely. "
            Else
                txt = "Synchronize time fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Download config file from server") Then
            If jobCompleted Then
                txt = "Download config file completely. "
            Else
                txt = "Download config file fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Upload config file to server") Then
            If jobCompleted Then
                txt = "Upload config file completely. "
            Else
                txt = "Upload config file fail. "
            End If
        ElseIf cbxCommand.Text.Contains("Upload log file to server") Then
            If jobCompleted Then
                txt = "Upload log file completely. "
            Else
                txt = "Upload log file fail. "
            End If
        End If

        ' Saves the whole response log. OpenTextFileWriter with False overwrites an existing file
        ' instead of appending to it.
        If MessageBox.Show(txt & "Do you want to save it?", "Utility", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            Try
                Cursor = Cursors.WaitCursor
                svRec.Filter = "Text Files ( *.txt )|*.txt"
                If svRec.ShowDialog() = DialogResult.OK Then
                    Dim objWriter As System.IO.StreamWriter = My.Computer.FileSystem.OpenTextFileWriter(svRec.FileName, False)
                    objWriter.Write(txtCmdResp.Text)
                    objWriter.Close()

                    MessageBox.Show("Save file completely", "Utility")
                End If
            Catch ex As Exception
                MessageBox.Show("Error! " & ex.Message, "Utility")
            Finally
                ' Finally restores the cursor whether the dialog is cancelled, the file is
                ' written, or opening or writing throws.
                Cursor = Cursors.Default
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Fills the controls again when the form is shown and starts with an empty log and no stage
    ''' icons. It dereferences mHwConfig, so CL29 must be set before the form loads.
    ''' </summary>
    Private Sub ModemForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RefreshAllBindingSource()
        GetFromNonBindingData()

        txtCmdResp.Text = ""

        picModem.Image = Nothing
        picStGPRS.Image = Nothing
        picStServ.Image = Nothing
        picStUp.Image = Nothing
    End Sub

    ''' <summary>
    ''' Runs on every close attempt. It writes the text boxes back into the data objects first, then
    ''' calls UpdateRegData so those edits are included.
    ''' </summary>
    Private Sub ModemForm_Close(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.FormClosing
        SetToNonBindingData()
        mHwConfig.UpdateRegData()
    End Sub
End Class
