''' <summary>
''' Lets the user view and edit zero, span and bias compensation values for four analog input
''' channels of a CL32 device, write them to the device, read back a live input reading, and save
''' the device configuration to flash. Assigning the CL32 property wraps the first four rows of the
''' device's "Analog_Wr" page table in bcAnalogWr objects, one per BindingSource, and the numChCmp
''' selector (1 to 4) chooses which object the three compensation text boxes show. Those text boxes
''' are copied by hand rather than bound, so edits reach an object only through SetToNonBindingData
''' and object values reach the screen only through GetFromNonBindingData. Compensation moves
''' through mHwConfig register programs, while the input reading and the flash save use raw ASCII
''' commands on CurrentChannel. Status messages in tlsLabel are cleared by a one-shot timer.
''' </summary>
Public Class CompensateForm
    Private mGarveFen As MELVANEX.bpGarveFen
    Private mModelConfig As MELVANEX.ModelConfig
    Private WithEvents mHwConfig As CL32
    ''' <summary>
    ''' Format strings indexed by decimal-place count, matched to the device display's per-channel
    ''' point setting. A setting of 2 picks "F2", so a reading of 3.14159 shows as "3.14". The
    ''' setting must be 0 to 3, or the lookup throws.
    ''' </summary>
    Private Format_Point() As String = {"F0", "F1", "F2", "F3"}

    ''' <summary>
    ''' Only stores the two references for this form and always returns True.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As MELVANEX.bpGarveFen, ByVal xModelConfig As MELVANEX.ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        Return True
    End Function

    Public Property CL32() As CL32
        Get
            Return mHwConfig
        End Get
        Set(ByVal Value As CL32)
            mHwConfig = Value
            Dim xValue As Single = 0.0
            ' With no device, each source gets only the bcAnalogWr type, so bound controls know
            ' their columns but have no item to show.
            If mHwConfig Is Nothing Then
                BscAnalogInfo1.DataSource = GetType(bcAnalogWr)
                BscAnalogInfo2.DataSource = GetType(bcAnalogWr)
                BscAnalogInfo3.DataSource = GetType(bcAnalogWr)
                BscAnalogInfo4.DataSource = GetType(bcAnalogWr)
            Else
                ' Rows 0 to 3 map to channels 1 to 4, so the "Analog_Wr" table must have at least
                ' four rows.
                BscAnalogInfo1.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(0))
                BscAnalogInfo2.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(1))
                BscAnalogInfo3.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(2))
                BscAnalogInfo4.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(3))
                ' Bindings are refreshed first, then the unbound text boxes are filled for the
                ' channel currently selected in numChCmp.
                RefreshAllBindingSource()
                GetFromNonBindingData()
            End If

            ' Whatever GetFromNonBindingData showed, the three text boxes end up holding channel
            ' 1's values here.
            xValue = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Zero_Compensate
            txtZeroCmp.Text = xValue.ToString("F7")
            xValue = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Span_Compensate
            txtSpanCmp.Text = xValue.ToString("F7")
            xValue = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Bias_Compensate
            txtBiasCmp.Text = xValue.ToString("F7")
            tlsLabel.Text = ""
        End Set
    End Property

    ''' <summary>
    ''' ResetCurrentItem makes each bound control re-read every property of its object. This is
    ''' needed after UpdateObjectData changes the objects behind the bindings, which the controls
    ''' would not otherwise notice.
    ''' </summary>
    Private Sub RefreshAllBindingSource()
        BscAnalogInfo1.ResetCurrentItem()
        BscAnalogInfo2.ResetCurrentItem()
        BscAnalogInfo3.ResetCurrentItem()
        BscAnalogInfo4.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Shows the selected channel's values with seven decimals, so 0.5 appears as "0.5000000". A
    ''' selector value outside 1 to 4 leaves the boxes unchanged.
    ''' </summary>
    Private Sub GetFromNonBindingData()
        Dim xValue As Single = 0.0

        If numChCmp.Value = 1 Then
            xValue = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Zero_Compensate
            txtZeroCmp.Text = xValue.ToString("F7")
            xValue = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Span_Compensate
            txtSpanCmp.Text = xValue.ToString("F7")
            xValue = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Bias_Compensate
            txtBiasCmp.Text = xValue.ToString("F7")
        ElseIf numChCmp.Value = 2 Then
            xValue = CType(BscAnalogInfo2.DataSource, bcAnalogWr).Zero_Compensate
            txtZeroCmp.Text = xValue.ToString("F7")
            xValue = CType(BscAnalogInfo2.DataSource, bcAnalogWr).Span_Compensate
            txtSpanCmp.Text = xValue.ToString("F7")
            xValue = CType(BscAnalogInfo2.DataSource, bcAnalogWr).Bias_Compensate
            txtBiasCmp.Text = xValue.ToString("F7")
        ElseIf numChCmp.Value = 3 Then
            xValue = CType(BscAnalogInfo3.DataSource, bcAnalogWr).Zero_Compensate
            txtZeroCmp.Text = xValue.ToString("F7")
            xValue = CType(BscAnalogInfo3.DataSource, bcAnalogWr).Span_Compensate
            txtSpanCmp.Text = xValue.ToString("F7")
            xValue = CType(BscAnalogInfo3.DataSource, bcAnalogWr).Bias_Compensate
            txtBiasCmp.Text = xValue.ToString("F7")
        ElseIf numChCmp.Value = 4 Then
            xValue = CType(BscAnalogInfo4.DataSource, bcAnalogWr).Zero_Compensate
            txtZeroCmp.Text = xValue.ToString("F7")
            xValue = CType(BscAnalogInfo4.DataSource, bcAnalogWr).Span_Compensate
            txtSpanCmp.Text = xValue.ToString("F7")
            xValue = CType(BscAnalogInfo4.DataSource, bcAnalogWr).Bias_Compensate
            txtBiasCmp.Text = xValue.ToString("F7")
        End If
    End Sub

    ''' <summary>
    ''' Convert.ToSingle parses with the current culture. Empty or non-numeric text throws
    ''' FormatException, and any field assigned before the failing one keeps its new value.
    ''' </summary>
    Private Sub SetToNonBindingData()
        If numChCmp.Value = 1 Then
            CType(BscAnalogInfo1.DataSource, bcAnalogWr).Zero_Compensate = Convert.ToSingle(txtZeroCmp.Text)
            CType(BscAnalogInfo1.DataSource, bcAnalogWr).Span_Compensate = Convert.ToSingle(txtSpanCmp.Text)
            CType(BscAnalogInfo1.DataSource, bcAnalogWr).Bias_Compensate = Convert.ToSingle(txtBiasCmp.Text)
        ElseIf numChCmp.Value = 2 Then
            CType(BscAnalogInfo2.DataSource, bcAnalogWr).Zero_Compensate = Convert.ToSingle(txtZeroCmp.Text)
            CType(BscAnalogInfo2.DataSource, bcAnalogWr).Span_Compensate = Convert.ToSingle(txtSpanCmp.Text)
            CType(BscAnalogInfo2.DataSource, bcAnalogWr).Bias_Compensate = Convert.ToSingle(txtBiasCmp.Text)
        ElseIf numChCmp.Value = 3 Then
            CType(BscAnalogInfo3.DataSource, bcAnalogWr).Zero_Compensate = Convert.ToSingle(txtZeroCmp.Text)
            CType(BscAnalogInfo3.DataSource, bcAnalogWr).Span_Compensate = Convert.ToSingle(txtSpanCmp.Text)
            CType(BscAnalogInfo3.DataSource, bcAnalogWr).Bias_Compensate = Convert.ToSingle(txtBiasCmp.Text)
        ElseIf numChCmp.Value = 4 Then
            CType(BscAnalogInfo4.DataSource, bcAnalogWr).Zero_Compensate = Convert.ToSingle(txtZeroCmp.Text)
            CType(BscAnalogInfo4.DataSource, bcAnalogWr).Span_Compensate = Convert.ToSingle(txtSpanCmp.Text)
            CType(BscAnalogInfo4.DataSource, bcAnalogWr).Bias_Compensate = Convert.ToSingle(txtBiasCmp.Text)
        End If
    End Sub

    Private Sub brnWrCmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles brnWrCmp.Click
        tlsLabel.Text = ""
        ' Both a missing channel and a closed one stop here before any object or device data is
        ' touched.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If Not mHwConfig.CurrentChannel.Connected Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        Try
            ' Text-box edits must reach the object before UpdateRegData, or the write would send
            ' the old values.
            SetToNonBindingData()
            mHwConfig.UpdateRegData()
            If Not mHwConfig.DoRegProg("WriteAIComp", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            tlsLabel.Text = "Write compensate value completely"
            tmrShowSt.Enabled = True
            ' Reading the compensation back and pushing it into the objects makes the screen show
            ' what the device now holds, not just what was typed.
            If Not mHwConfig.DoRegProg("ReadAIComp", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            mHwConfig.UpdateObjectData()
            RefreshAllBindingSource()
            GetFromNonBindingData()
            tlsLabel.Text = "Write compensate value completely"

            ' Sends "#FFRINP" followed by a carriage return as ASCII. The 5000 ms receive timeout
            ' stays set on the channel after this handler.
            Dim xCommand() As Byte = System.Text.Encoding.ASCII.GetBytes("#FFRINP" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 5000
            If Not mHwConfig.CurrentChannel.SendMessage(xCommand) Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Exit Sub
            End If
            Dim xResp() As Byte = mHwConfig.CurrentChannel.GetByteData()
            Dim xStr As String = System.Text.Encoding.ASCII.GetString(xResp)

            ' A reply without "RINP>" leaves txtAiValue unchanged and shows no message.
            If xStr.Contains("RINP>") Then
                ' Takes the 56 characters after the 5-character "RINP>" prefix, wherever it starts
                ' in the reply. Fewer than 56 characters after the prefix throw here.
                ' Those 56 hex characters fill bytes 0 to 27, and bytes 28 to 55 stay zero.
                Dim TempByte() As Byte = ConvValueAsciiToByte(xStr.Substring(xStr.IndexOf("RINP>") + 5, 56), 56)
                ' The four channel readings are the first 16 bytes, four per channel, read in
                ' machine byte order. On a little-endian machine the hex text "0000803F" gives
                ' bytes 00 00 80 3F and a value of 1.0.
                Dim TempCurrAi1 As Single = BitConverter.ToSingle(TempByte, 0)
                Dim TempCurrAi2 As Single = BitConverter.ToSingle(TempByte, 4)
                Dim TempCurrAi3 As Single = BitConverter.ToSingle(TempByte, 8)
                Dim TempCurrAi4 As Single = BitConverter.ToSingle(TempByte, 12)
                tlsLabel.Text = "Read AI value completely"
                tmrShowSt.Enabled = True
                ' Only the selected channel's reading is shown, rounded by that channel's
                ' decimal-point setting on the main display.
                If numChCmp.Value = 1 Then
                    txtAiValue.Text = TempCurrAi1.ToString(Format_Point(mHwConfig.MainDisp.numAi1Point.Value))
                ElseIf numChCmp.Value = 2 Then
                    txtAiValue.Text = TempCurrAi2.ToString(Format_Point(mHwConfig.MainDisp.numAi2Point.Value))
                ElseIf numChCmp.Value = 3 Then
                    txtAiValue.Text = TempCurrAi3.ToString(Format_Point(mHwConfig.MainDisp.numAi3Point.Value))
                ElseIf numChCmp.Value = 4 Then
                    txtAiValue.Text = TempCurrAi4.ToString(Format_Point(mHwConfig.MainDisp.numAi4Point.Value))
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        End Try
    End Sub

    Private Sub btnSvCmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvCmp.Click
        tlsLabel.Text = ""
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If Not mHwConfig.CurrentChannel.Connected Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        Dim xDlg As DialogResult
        ' Yes saves and closes, No closes without saving, and Cancel leaves the form open.
        xDlg = MessageBox.Show("Do you want to save these values into flash?", "Utility", MessageBoxButtons.YesNoCancel)
        If xDlg = DialogResult.Yes Then
            Dim xCommand() As Byte = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" & vbCr)
            mHwConfig.CurrentChannel.ReceiveTimeout = 1000
            If Not mHwConfig.CurrentChannel.SendMessage(xCommand) Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Exit Sub
            End If
            ' The success text is set before the reply is checked, so a failed save shows both
            ' this label and the failure message box.
            tlsLabel.Text = "Save config to flash completely"
            tmrShowSt.Enabled = True
            Dim xResp() As Byte = mHwConfig.CurrentChannel.GetByteData()
            Dim xStr As String = System.Text.Encoding.ASCII.GetString(xResp)
            If Not xStr.Contains("SVCR>OK") Then
                MessageBox.Show("Save config fail", "Utility")
            End If
            ' The form closes after Yes whether or not the reply contained "SVCR>OK".
            Me.Close()
        ElseIf xDlg = DialogResult.No Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Turns hex text into bytes, two characters per byte, in order. Positions past the end of the
    ''' text stay zero, so "3F80" with length 4 gives 3F 80 00 00.
    ''' </summary>
    Private Function ConvValueAsciiToByte(ByVal xAscii As String, ByVal xByteLength As Integer) As Byte()
        Dim xValue(xByteLength - 1) As Byte
        For i As Integer = 0 To xByteLength - 1
            xValue(i) = 0
            Dim xPos2 As Integer = i * 2
            If xPos2 < xAscii.Length Then
                ' The string "&H" plus two hex digits is converted implicitly to Byte, so "&H3F"
                ' becomes 63. Non-hex characters throw, and an odd-length string throws on its
                ' last single character.
                xValue(i) = "&H" & xAscii.Substring(xPos2, 2)
            End If
        Next
        Return xValue
    End Function

    ''' <summary>
    ''' Runs the same reading sequence as the write handler's final part, without the connection
    ''' checks or any compensation write.
    ''' </summary>
    Private Sub btnReadAi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadAi.Click
        tlsLabel.Text = ""
        Try
        Dim xCommand() As Byte = System.Text.Encoding.ASCII.GetBytes("#FFRINP" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 5000
        If Not mHwConfig.CurrentChannel.SendMessage(xCommand) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Exit Sub
        End If
        Dim xResp() As Byte = mHwConfig.CurrentChannel.GetByteData()
        Dim xStr As String = System.Text.Encoding.ASCII.GetString(xResp)

        If xStr.Contains("RINP>") Then
            ' As in the Refresh handler, this code is inside a Try, so a short reply or bad hex
            ' is reported in a message box.
            Dim TempByte() As Byte = ConvValueAsciiToByte(xStr.Substring(xStr.IndexOf("RINP>") + 5, 56), 56)
            Dim TempCurrAi1 As Single = BitConverter.ToSingle(TempByte, 0)
            Dim TempCurrAi2 As Single = BitConverter.ToSingle(TempByte, 4)
            Dim TempCurrAi3 As Single = BitConverter.ToSingle(TempByte, 8)
            Dim TempCurrAi4 As Single = BitConverter.ToSingle(TempByte, 12)
            tlsLabel.Text = "Read AI value completely"
            tmrShowSt.Enabled = True
            If numChCmp.Value = 1 Then
                txtAiValue.Text = TempCurrAi1.ToString(Format_Point(mHwConfig.MainDisp.numAi1Point.Value))
            ElseIf numChCmp.Value = 2 Then
                txtAiValue.Text = TempCurrAi2.ToString(Format_Point(mHwConfig.MainDisp.numAi2Point.Value))
            ElseIf numChCmp.Value = 3 Then
                txtAiValue.Text = TempCurrAi3.ToString(Format_Point(mHwConfig.MainDisp.numAi3Point.Value))
            ElseIf numChCmp.Value = 4 Then
                txtAiValue.Text = TempCurrAi4.ToString(Format_Point(mHwConfig.MainDisp.numAi4Point.Value))
            End If
        End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        End Try
    End Sub

    Private Sub numChCmp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numChCmp.ValueChanged
        ' The old reading belonged to the previous channel, so it is cleared rather than left
        ' beside the new channel's compensation values.
        txtAiValue.Text = ""
        tlsLabel.Text = ""
        ' ValueChanged can fire before CL32 is assigned, while the sources still hold a Type
        ' instead of a bcAnalogWr.
        If Not mHwConfig Is Nothing Then
            Dim xValue As Single = 0.0
            If numChCmp.Value = 1 Then
                xValue = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Zero_Compensate
                txtZeroCmp.Text = xValue.ToString("F7")
                xValue = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Span_Compensate
                txtSpanCmp.Text = xValue.ToString("F7")
                xValue = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Bias_Compensate
                txtBiasCmp.Text = xValue.ToString("F7")
            ElseIf numChCmp.Value = 2 Then
                xValue = CType(BscAnalogInfo2.DataSource, bcAnalogWr).Zero_Compensate
                txtZeroCmp.Text = xValue.ToString("F7")
                xValue = CType(BscAnalogInfo2.DataSource, bcAnalogWr).Span_Compensate
                txtSpanCmp.Text = xValue.ToString("F7")
                xValue = CType(BscAnalogInfo2.DataSource, bcAnalogWr).Bias_Compensate
                txtBiasCmp.Text = xValue.ToString("F7")
            ElseIf numChCmp.Value = 3 Then
                xValue = CType(BscAnalogInfo3.DataSource, bcAnalogWr).Zero_Compensate
                txtZeroCmp.Text = xValue.ToString("F7")
                xValue = CType(BscAnalogInfo3.DataSource, bcAnalogWr).Span_Compensate
                txtSpanCmp.Text = xValue.ToString("F7")
                xValue = CType(BscAnalogInfo3.DataSource, bcAnalogWr).Bias_Compensate
                txtBiasCmp.Text = xValue.ToString("F7")
            ElseIf numChCmp.Value = 4 Then
                xValue = CType(BscAnalogInfo4.DataSource, bcAnalogWr).Zero_Compensate
                txtZeroCmp.Text = xValue.ToString("F7")
                xValue = CType(BscAnalogInfo4.DataSource, bcAnalogWr).Span_Compensate
                txtSpanCmp.Text = xValue.ToString("F7")
                xValue = CType(BscAnalogInfo4.DataSource, bcAnalogWr).Bias_Compensate
                txtBiasCmp.Text = xValue.ToString("F7")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fires once after each status message, because it disables itself as it clears the label.
    ''' </summary>
    Private Sub tmrShowSt_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrShowSt.Tick
        tlsLabel.Text = ""
        tmrShowSt.Enabled = False
    End Sub

    ''' <summary>
    ''' The device read happens here only if CL32 was assigned before the form loads. On failure the
    ''' boxes keep what the CL32 setter put there.
    ''' </summary>
    Private Sub CompensateForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not mHwConfig Is Nothing Then
            If Not mHwConfig.DoRegProg("ReadAIComp", "") Then
                MessageBox.Show(mHwConfig.ErrMessage, "Utility")
                Return
            End If
            mHwConfig.UpdateObjectData()
            RefreshAllBindingSource()
            GetFromNonBindingData()
            tlsLabel.Text = ""
        End If
    End Sub

End Class
