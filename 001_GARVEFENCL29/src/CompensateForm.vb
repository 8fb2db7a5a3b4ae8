' Edits, writes and reads back per-channel zero, span and bias compensation for four analog inputs
' of a CL29, and reads live input values from it. Assigning the CL29 property binds four
' BindingSources to bcAnalogWr wrappers over the first four rows of the Analog_Wr page table. The
' numChCmp spinner picks which of those four the three compensation boxes show. Writing copies the
' boxes into the chosen wrapper, runs UpdateRegData and the WriteAIComp program, then reads back
' with ReadAIComp and UpdateObjectData, so the boxes end up showing what the read returned.
' Loading repeats that read-back when CL29 was assigned before the form was shown.
Imports MELVANEX

Public Class CompensateForm

    Dim mGarveFen As bpGarveFen
    Dim mModelConfig As ModelConfig
    Private WithEvents mHwConfig As CL29
    ''' <summary>
    ''' Indexed by a channel's decimal-point setting from 0 to 3; a setting of 2 picks "F2", so
    ''' 1.23456 shows as "1.23". A setting above 3 throws IndexOutOfRangeException, which the
    ''' surrounding Try reports in a message box.
    ''' </summary>
    Dim Format_Point() As String = {"F0", "F1", "F2", "F3"}

    ''' <summary>
    ''' Stores both references and always returns True; it touches no controls or bindings.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As bpGarveFen, _
                              ByVal xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig

        Return True
    End Function

    ''' <summary>
    ''' Assigning a CL29 rebinds all four channels and refreshes the text boxes; assign it before
    ''' showing the form so CompensateForm_Load can do its initial read.
    ''' </summary>
    Property CL29() As CL29
        Get
            Return Me.mHwConfig
        End Get
        Set(ByVal value As CL29)
            Me.mHwConfig = value
            If mHwConfig Is Nothing Then
                'clear bindingsource
                BscAnalogInfo1.DataSource = GetType(bcAnalogWr)
                BscAnalogInfo2.DataSource = GetType(bcAnalogWr)
                BscAnalogInfo3.DataSource = GetType(bcAnalogWr)
                BscAnalogInfo4.DataSource = GetType(bcAnalogWr)
            Else
                ' Rows 0 to 3 map to channels 1 to 4, so the Analog_Wr table must hold at least
                ' four rows or Rows(n) throws.
                BscAnalogInfo1.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(0))
                BscAnalogInfo2.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(1))
                BscAnalogInfo3.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(2))
                BscAnalogInfo4.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(3))

                ' Bindings are reset before the unbound boxes are filled, so both read from the
                ' new wrappers.
                RefreshAllBindingSource()
                GetFromNonBindingData()
            End If


            ' These three boxes are always filled from channel 1, whatever numChCmp shows;
            ' DataSource is typed Object, so these member reads are late-bound.
            Dim f As Single = 0
            f = BscAnalogInfo1.DataSource.Zero_Compensate
            Me.txtZeroCmp.Text = f.ToString("F7")

            f = BscAnalogInfo1.DataSource.Span_Compensate
            Me.txtSpanCmp.Text = f.ToString("F7")

            f = BscAnalogInfo1.DataSource.Bias_Compensate
            Me.txtBiasCmp.Text = f.ToString("F7")

            tlsLabel.Text = ""

        End Set

    End Property

    ''' <summary>
    ''' ResetCurrentItem makes bound controls re-read every property, picking up changes
    ''' UpdateObjectData made to the underlying rows.
    ''' </summary>
    Private Sub RefreshAllBindingSource()
        BscAnalogInfo1.ResetCurrentItem()
        BscAnalogInfo2.ResetCurrentItem()
        BscAnalogInfo3.ResetCurrentItem()
        BscAnalogInfo4.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' The compensation boxes are not data-bound, so they are copied by hand; "F7" gives seven
    ''' decimals, e.g. 1.5 becomes "1.5000000". A spinner value outside 1 to 4 leaves the boxes
    ''' unchanged.
    ''' </summary>
    Private Sub GetFromNonBindingData()

        Dim value As Single = 0

        If Me.numChCmp.Value = 1 Then
            value = BscAnalogInfo1.DataSource.Zero_Compensate
            Me.txtZeroCmp.Text = value.ToString("F7")

            value = BscAnalogInfo1.DataSource.Span_Compensate
            Me.txtSpanCmp.Text = value.ToString("F7")

            value = BscAnalogInfo1.DataSource.Bias_Compensate
            Me.txtBiasCmp.Text = value.ToString("F7")
        ElseIf Me.numChCmp.Value = 2 Then
            value = BscAnalogInfo2.DataSource.Zero_Compensate
            Me.txtZeroCmp.Text = value.ToString("F7")

            value = BscAnalogInfo2.DataSource.Span_Compensate
            Me.txtSpanCmp.Text = value.ToString("F7")

            value = BscAnalogInfo2.DataSource.Bias_Compensate
            Me.txtBiasCmp.Text = value.ToString("F7")
        ElseIf Me.numChCmp.Value = 3 Then
            value = BscAnalogInfo3.DataSource.Zero_Compensate
            Me.txtZeroCmp.Text = value.ToString("F7")

            value = BscAnalogInfo3.DataSource.Span_Compensate
            Me.txtSpanCmp.Text = value.ToString("F7")

            value = BscAnalogInfo3.DataSource.Bias_Compensate
            Me.txtBiasCmp.Text = value.ToString("F7")
        ElseIf Me.numChCmp.Value = 4 Then
            value = BscAnalogInfo4.DataSource.Zero_Compensate
            Me.txtZeroCmp.Text = value.ToString("F7")

            value = BscAnalogInfo4.DataSource.Span_Compensate
            Me.txtSpanCmp.Text = value.ToString("F7")

            value = BscAnalogInfo4.DataSource.Bias_Compensate
            Me.txtBiasCmp.Text = value.ToString("F7")
        End If

    End Sub
    ''' <summary>
    ''' Reverse of GetFromNonBindingData. Convert.ToSingle parses with the current culture and
    ''' throws FormatException on text such as an empty box, which brnWrCmp_Click catches before
    ''' anything is sent.
    ''' </summary>
    Private Sub SetToNonBindingData()

        If Me.numChCmp.Value = 1 Then
            BscAnalogInfo1.DataSource.Zero_Compensate = Convert.ToSingle(Me.txtZeroCmp.Text)
            BscAnalogInfo1.DataSource.Span_Compensate = Convert.ToSingle(Me.txtSpanCmp.Text)
            BscAnalogInfo1.DataSource.Bias_Compensate = Convert.ToSingle(Me.txtBiasCmp.Text)
        ElseIf Me.numChCmp.Value = 2 Then
            BscAnalogInfo2.DataSource.Zero_Compensate = Convert.ToSingle(Me.txtZeroCmp.Text)
            BscAnalogInfo2.DataSource.Span_Compensate = Convert.ToSingle(Me.txtSpanCmp.Text)
            BscAnalogInfo2.DataSource.Bias_Compensate = Convert.ToSingle(Me.txtBiasCmp.Text)
        ElseIf Me.numChCmp.Value = 3 Then
            BscAnalogInfo3.DataSource.Zero_Compensate = Convert.ToSingle(Me.txtZeroCmp.Text)
            BscAnalogInfo3.DataSource.Span_Compensate = Convert.ToSingle(Me.txtSpanCmp.Text)
            BscAnalogInfo3.DataSource.Bias_Compensate = Convert.ToSingle(Me.txtBiasCmp.Text)
        ElseIf Me.numChCmp.Value = 4 Then
            BscAnalogInfo4.DataSource.Zero_Compensate = Convert.ToSingle(Me.txtZeroCmp.Text)
            BscAnalogInfo4.DataSource.Span_Compensate = Convert.ToSingle(Me.txtSpanCmp.Text)
            BscAnalogInfo4.DataSource.Bias_Compensate = Convert.ToSingle(Me.txtBiasCmp.Text)
        End If

    End Sub
    Private Sub brnWrCmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles brnWrCmp.Click

        tlsLabel.Text = ""
        ' Both the missing-channel and disconnected cases stop here before any text is parsed or
        ' written.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        Try
            ' The text must reach the wrapper before UpdateRegData, or WriteAIComp sends the
            ' previous values.
            SetToNonBindingData()

            mHwConfig.UpdateRegData()

            If mHwConfig.DoRegProg("WriteAIComp", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            tlsLabel.Text = "Write compensate value completely"
            ' The status text stays until the timer's first tick clears it.
            tmrShowSt.Enabled = True

            ' Reading back and refreshing shows the values the ReadAIComp program returned, not
            ' just what was typed.
            If mHwConfig.DoRegProg("ReadAIComp", "") = False Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            mHwConfig.UpdateObjectData()

            RefreshAllBindingSource()
            GetFromNonBindingData()

            'read AI value
            tlsLabel.Text = ""
            ' The command is plain ASCII ending in a carriage return.
            Dim directAI As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFRINP" + vbCr)
            ' The input read waits 5000 on the receive timeout, against 1000 for the save command.
            mHwConfig.CurrentChannel.ReceiveTimeout = 5000
            If mHwConfig.CurrentChannel.SendMessage(directAI) = False Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                Return
            End If
            Dim returnMessage As Byte() = mHwConfig.CurrentChannel.GetByteData
            ' ASCII decoding turns any byte above 127 into "?", which the hex parse below would
            ' reject.
            Dim myResponseString As String = System.Text.Encoding.ASCII.GetString(returnMessage)

            ' Contains matches anywhere in the reply, and the payload is taken right after the
            ' five-character "RINP>" wherever it starts. Fewer than 56 characters after it make
            ' Substring throw.
            If myResponseString.Contains("RINP>") Then
                'get AI
                Dim inputBytes() As Byte = ConvValueAsciiToByte(myResponseString.Substring(myResponseString.IndexOf("RINP>") + 5, 56), 56)
                ' Each Single takes four bytes in the machine's byte order (little-endian on x86),
                ' so hex "0000803F" gives bytes 00 00 80 3F, which is 1.0. Only the first 16 of
                ' the 56 bytes are used.
                Dim ai1Value As Single = BitConverter.ToSingle(inputBytes, 0)
                Dim ai2Value As Single = BitConverter.ToSingle(inputBytes, 4)
                Dim ai3Value As Single = BitConverter.ToSingle(inputBytes, 8)
                Dim ai4Value As Single = BitConverter.ToSingle(inputBytes, 12)

                tlsLabel.Text = "Read AI value completely"
                tmrShowSt.Enabled = True

                ' Only the selected channel's value is shown, formatted with that channel's
                ' decimal-point setting from MainDisp.
                If Me.numChCmp.Value = 1 Then
                    Me.txtAiValue.Text = ai1Value.ToString(Format_Point(mHwConfig.MainDisp.numAi1Point.Value))
                ElseIf Me.numChCmp.Value = 2 Then
                    Me.txtAiValue.Text = ai2Value.ToString(Format_Point(mHwConfig.MainDisp.numAi2Point.Value))
                ElseIf Me.numChCmp.Value = 3 Then
                    Me.txtAiValue.Text = ai3Value.ToString(Format_Point(mHwConfig.MainDisp.numAi3Point.Value))
                ElseIf Me.numChCmp.Value = 4 Then
                    Me.txtAiValue.Text = ai4Value.ToString(Format_Point(mHwConfig.MainDisp.numAi4Point.Value))
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
            Return
        End Try


    End Sub

    Private Sub btnSvCmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvCmp.Click

        tlsLabel.Text = ""
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Return
        End If

        ' Yes sends the save command, No closes without sending anything, and Cancel leaves the
        ' form open.
        Dim myResult As DialogResult = MessageBox.Show("Do you want to save these values into flash?", "Utility", MessageBoxButtons.YesNoCancel)
        If myResult = Windows.Forms.DialogResult.Cancel Then
            Return
        ElseIf myResult = Windows.Forms.DialogResult.No Then
            Close()
            Return
        End If

        'send message save to flash
        Dim saveCommand As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" + vbCr)
        ' The status text is set once SendMessage succeeds, before the reply is checked.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If mHwConfig.CurrentChannel.SendMessage(saveCommand) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        Else
            tlsLabel.Text = "Save config to flash completely"
            tmrShowSt.Enabled = True
        End If

        Dim returnMessage As Byte() = mHwConfig.CurrentChannel.GetByteData
        Dim myResponseString As String = System.Text.Encoding.ASCII.GetString(returnMessage)

        ' The reply only has to contain "SVCR>OK" somewhere. The form closes after this check
        ' whether or not the save succeeded, but it stays open if sending failed.
        If myResponseString.Contains("SVCR>OK") = False Then
            MessageBox.Show("Save config fail", "Utility")
        End If

        Close()
    End Sub

    ''' <summary>
    ''' Each output byte comes from two hex characters: "1A2B" gives 0x1A, 0x2B. With 56 characters
    ''' and a length of 56, only bytes 0 to 27 are filled.
    ''' </summary>
    Private Function ConvValueAsciiToByte(ByVal xAscii As String, ByVal xByteLength As Integer) As Byte()

        Dim myByte(xByteLength - 1) As Byte
        Dim mySubString As Integer

        For iPos As Integer = 0 To xByteLength - 1
            myByte(iPos) = 0
            mySubString = iPos * 2
            ' Positions past the end of the text stay 0.
            If mySubString < xAscii.Length Then
                ' The "&H" prefix makes VB's string-to-Byte conversion read hex. A single trailing
                ' character makes Substring throw, and a non-hex pair throws InvalidCastException.
                myByte(iPos) = CType("&H" + xAscii.Substring(mySubString, 2), Byte)
            End If
        Next
        Return myByte
    End Function

    ''' <summary>
    ''' Same read as the end of brnWrCmp_Click, but without the connection checks.
    ''' </summary>
    Private Sub btnReadAi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadAi.Click
        tlsLabel.Text = ""
        ' The Try here covers the channel being Nothing, a short reply and bad hex alike, showing
        ' each as a message box.
        Try
        Dim directAI As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFRINP" + vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 5000
        If mHwConfig.CurrentChannel.SendMessage(directAI) = False Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Return
        End If
        Dim returnMessage As Byte() = mHwConfig.CurrentChannel.GetByteData
        Dim myResponseString As String = System.Text.Encoding.ASCII.GetString(returnMessage)

        If myResponseString.Contains("RINP>") Then
            'get AI
            Dim inputBytes() As Byte = ConvValueAsciiToByte(myResponseString.Substring(myResponseString.IndexOf("RINP>") + 5, 56), 56)
            Dim ai1Value As Single = BitConverter.ToSingle(inputBytes, 0)
            Dim ai2Value As Single = BitConverter.ToSingle(inputBytes, 4)
            Dim ai3Value As Single = BitConverter.ToSingle(inputBytes, 8)
            Dim ai4Value As Single = BitConverter.ToSingle(inputBytes, 12)

            tlsLabel.Text = "Read AI value completely"
            tmrShowSt.Enabled = True

            ' Values outside 1 to 4 leave txtAiValue empty only if it was already cleared;
            ' otherwise the old reading stays.
            If Me.numChCmp.Value = 1 Then
                Me.txtAiValue.Text = ai1Value.ToString(Format_Point(mHwConfig.MainDisp.numAi1Point.Value))
            ElseIf Me.numChCmp.Value = 2 Then
                Me.txtAiValue.Text = ai2Value.ToString(Format_Point(mHwConfig.MainDisp.numAi2Point.Value))
            ElseIf Me.numChCmp.Value = 3 Then
                Me.txtAiValue.Text = ai3Value.ToString(Format_Point(mHwConfig.MainDisp.numAi3Point.Value))
            ElseIf Me.numChCmp.Value = 4 Then
                Me.txtAiValue.Text = ai4Value.ToString(Format_Point(mHwConfig.MainDisp.numAi4Point.Value))
            End If

        End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        End Try

    End Sub

    ''' <summary>
    ''' The old AI reading is cleared because it belongs to the previous channel.
    ''' </summary>
    Private Sub numChCmp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numChCmp.ValueChanged

        Me.txtAiValue.Text = ""
        tlsLabel.Text = ""

        ' Without a CL29 the binding sources hold only a type, so reading their members would
        ' fail.
        If mHwConfig Is Nothing Then Return

        Dim value As Single = 0

        If Me.numChCmp.Value = 1 Then
            value = BscAnalogInfo1.DataSource.Zero_Compensate
            Me.txtZeroCmp.Text = value.ToString("F7")

            value = BscAnalogInfo1.DataSource.Span_Compensate
            Me.txtSpanCmp.Text = value.ToString("F7")

            value = BscAnalogInfo1.DataSource.Bias_Compensate
            Me.txtBiasCmp.Text = value.ToString("F7")
        ElseIf Me.numChCmp.Value = 2 Then
            value = BscAnalogInfo2.DataSource.Zero_Compensate
            Me.txtZeroCmp.Text = value.ToString("F7")

            value = BscAnalogInfo2.DataSource.Span_Compensate
            Me.txtSpanCmp.Text = value.ToString("F7")

            value = BscAnalogInfo2.DataSource.Bias_Compensate
            Me.txtBiasCmp.Text = value.ToString("F7")
        ElseIf Me.numChCmp.Value = 3 Then
            value = BscAnalogInfo3.DataSource.Zero_Compensate
            Me.txtZeroCmp.Text = value.ToString("F7")

            value = BscAnalogInfo3.DataSource.Span_Compensate
            Me.txtSpanCmp.Text = value.ToString("F7")

            value = BscAnalogInfo3.DataSource.Bias_Compensate
            Me.txtBiasCmp.Text = value.ToString("F7")
        ElseIf Me.numChCmp.Value = 4 Then
            value = BscAnalogInfo4.DataSource.Zero_Compensate
            Me.txtZeroCmp.Text = value.ToString("F7")

            value = BscAnalogInfo4.DataSource.Span_Compensate
            Me.txtSpanCmp.Text = value.ToString("F7")

            value = BscAnalogInfo4.DataSource.Bias_Compensate
            Me.txtBiasCmp.Text = value.ToString("F7")
        End If
    End Sub

    ''' <summary>
    ''' This runs once per start: it clears the status text and then disables itself.
    ''' </summary>
    Private Sub tmrShowSt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowSt.Tick
        tlsLabel.Text = ""
        tmrShowSt.Enabled = False
    End Sub

    Private Sub CompensateForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The form opens silently without a device read when CL29 was not assigned before loading.
        If mHwConfig Is Nothing Then Return

        ' On failure the boxes keep whatever the CL29 setter put in them.
        If mHwConfig.DoRegProg("ReadAIComp", "") = False Then
            MessageBox.Show(mHwConfig.ErrMessage, "Utility")
            Return
        End If

        mHwConfig.UpdateObjectData()

        RefreshAllBindingSource()
        GetFromNonBindingData()

        tlsLabel.Text = ""
    End Sub

End Class
