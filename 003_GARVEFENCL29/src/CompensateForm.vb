' Lets an operator view, edit, write and save the zero, span and bias compensation of four analog
' input channels on a device reached through a CL29 object. Setting the CL29 property wraps the
' first four rows of its "Analog_Wr" table in four binding sources, one per channel. The numChCmp
' selector decides which channel's three values the text boxes show and which channel they are
' written back into. Writing sends the text box values through the CL29 register programs, reads
' them back, refreshes the view and then reads the live input values, while saving sends a
' separate command and closes the form. Form load repeats the read-back, so CL29 must be set
' before the form is shown for the device values to load.
Imports MELVANEX
Public Class CompensateForm
    Private mGarveFen As bpGarveFen
    Private mModelConfig As ModelConfig
    Private WithEvents mHwConfig As CL29

    ''' <summary>
    ''' Numeric formats indexed by a channel's decimal-point count from the main display, e.g. a
    ''' count of 2 picks "F2", so 3.14159 shows as "3.14"; the valid indexes are 0 to 3.
    ''' </summary>
    Private Format_Point() As String = {"F0", "F1", "F2", "F3"}

    ''' <summary>
    ''' Only stores the two references and always returns True; it does not touch the controls or
    ''' the device.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As bpGarveFen, ByVal xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        Return True
    End Function

    ''' <summary>
    ''' Assigning a CL29 rebinds all four channels and fills the text boxes. Assigning Nothing
    ''' leaves each binding source holding only the bcAnalogWr type, so bound controls keep their
    ''' columns but show no data.
    ''' </summary>
    Public Property CL29() As CL29
        Get
            Return mHwConfig
        End Get
        Set(ByVal value As CL29)
            mHwConfig = value

            If mHwConfig Is Nothing Then
                BscAnalogInfo1.DataSource = GetType(bcAnalogWr)
                BscAnalogInfo2.DataSource = GetType(bcAnalogWr)
                BscAnalogInfo3.DataSource = GetType(bcAnalogWr)
                BscAnalogInfo4.DataSource = GetType(bcAnalogWr)
            Else
                ' Row n of the "Analog_Wr" page table becomes channel n+1, so the table needs at
                ' least four rows or Rows(3) throws.
                BscAnalogInfo1.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(0))
                BscAnalogInfo2.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(1))
                BscAnalogInfo3.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(2))
                BscAnalogInfo4.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(3))

                ' Bindings are reset first, then the unbound text boxes are filled for the channel
                ' selected in numChCmp.
                RefreshAllBindingSource()
                GetFromNonBindingData()
            End If

            Dim mTempReal As Single = 0
            If mHwConfig IsNot Nothing Then
                ' This block then fills the text boxes with channel 1's values, whichever channel
                ' numChCmp selects; when numChCmp is 1 the result matches what
                ' GetFromNonBindingData just wrote.
                mTempReal = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Zero_Compensate
                ' "F7" gives seven decimals, e.g. 0.25 becomes "0.2500000".
                txtZeroCmp.Text = mTempReal.ToString("F7")
                mTempReal = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Span_Compensate
                txtSpanCmp.Text = mTempReal.ToString("F7")
                mTempReal = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Bias_Compensate
                txtBiasCmp.Text = mTempReal.ToString("F7")
            End If

            'statusStrip
            tlsLabel.Text = ""
        End Set
    End Property

#Region " Local Function "
    ''' <summary>
    ''' Makes bound controls reread each channel's current object, used after the device data has
    ''' been reloaded so they show the new values.
    ''' </summary>
    Private Sub RefreshAllBindingSource()
        BscAnalogInfo1.ResetCurrentItem()
        BscAnalogInfo2.ResetCurrentItem()
        BscAnalogInfo3.ResetCurrentItem()
        BscAnalogInfo4.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' Zero, span and bias are not bound to controls; this copies them from the selected channel's
    ''' bcAnalogWr into the three text boxes. A numChCmp value outside 1 to 4 leaves the boxes
    ''' unchanged.
    ''' </summary>
    Private Sub GetFromNonBindingData()
        Dim mTempReal As Single = 0
        If numChCmp.Value = 1 Then
            mTempReal = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Zero_Compensate
            txtZeroCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Span_Compensate
            txtSpanCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Bias_Compensate
            txtBiasCmp.Text = mTempReal.ToString("F7")
        ElseIf numChCmp.Value = 2 Then
            mTempReal = CType(BscAnalogInfo2.DataSource, bcAnalogWr).Zero_Compensate
            txtZeroCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo2.DataSource, bcAnalogWr).Span_Compensate
            txtSpanCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo2.DataSource, bcAnalogWr).Bias_Compensate
            txtBiasCmp.Text = mTempReal.ToString("F7")
        ElseIf numChCmp.Value = 3 Then
            mTempReal = CType(BscAnalogInfo3.DataSource, bcAnalogWr).Zero_Compensate
            txtZeroCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo3.DataSource, bcAnalogWr).Span_Compensate
            txtSpanCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo3.DataSource, bcAnalogWr).Bias_Compensate
            txtBiasCmp.Text = mTempReal.ToString("F7")
        ElseIf numChCmp.Value = 4 Then
            mTempReal = CType(BscAnalogInfo4.DataSource, bcAnalogWr).Zero_Compensate
            txtZeroCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo4.DataSource, bcAnalogWr).Span_Compensate
            txtSpanCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo4.DataSource, bcAnalogWr).Bias_Compensate
            txtBiasCmp.Text = mTempReal.ToString("F7")
        End If
    End Sub

    ''' <summary>
    ''' Reverse of GetFromNonBindingData: parses the three text boxes with Convert.ToSingle under
    ''' the current culture and stores them in the selected channel's object, zero first, then span,
    ''' then bias. Text that is not a number throws FormatException, which brnWrCmp_Click catches
    ''' and shows; any field stored before the bad one keeps its new value.
    ''' </summary>
    Private Sub SetToNonBindingData()
        Dim mTempReal As Single = 0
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

#End Region '****************************************************************************

    ''' <summary>
    ''' Sends the text box values for the selected channel to the device and reads the compensation
    ''' back, so the form shows what the device holds. It then reads the live inputs and shows the
    ''' selected channel's value. Any exception from parsing or from a failed register program ends
    ''' the sequence and is shown in a message box.
    ''' </summary>
    Private Sub brnWrCmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles brnWrCmp.Click
        'statusStrip
        tlsLabel.Text = ""

        ' A missing channel and a disconnected one give the same message, and either stops the
        ' handler before anything is changed.
        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        Try
            'Update again to prevent no change New data
            SetToNonBindingData()
            ' The order matters: the channel object takes the new text first, then UpdateRegData
            ' runs, then the WriteAIComp program.
            mHwConfig.UpdateRegData()
            If Not mHwConfig.DoRegProg("WriteAIComp", "") Then
                ' A False result from DoRegProg becomes an exception carrying the CL29 error text,
                ' so the Catch below reports it and the remaining steps are skipped.
                Throw New Exception(mHwConfig.ErrMessage)
            Else
                'statusStrip
                tlsLabel.Text = "Write compensate value completely"
                tmrShowSt.Enabled = True
                ' Repaints now so the status text appears while the following synchronous
                ' read-back keeps the UI thread busy.
                Me.Refresh()
            End If

            ' Reading the values back means the boxes then show what the device reports rather
            ' than what was typed.
            If Not mHwConfig.DoRegProg("ReadAIComp", "") Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If

            ' Update New data to object class ( ScanCard class )
            mHwConfig.UpdateObjectData()
            ' Update New data from object class (  ScanCard class ) to Used class
            RefreshAllBindingSource()

            'Not use Bindingsource
            ' Multiply Convert content to UI
            GetFromNonBindingData()

            'statusStrip
            tlsLabel.Text = ""

            ' The command text followed by a carriage return, encoded as ASCII bytes; the reply is
            ' read with GetByteData only after a successful send.
            Dim mAscii As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFRINP" & Chr(13))
            mHwConfig.CurrentChannel.ReceiveTimeout = 5000
            If Not mHwConfig.CurrentChannel.SendMessage(mAscii) Then
                MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
            Else
                Dim mByte() As Byte = mHwConfig.CurrentChannel.GetByteData()
                Dim mStr As String = System.Text.Encoding.ASCII.GetString(mByte)

                ' The reply counts as valid only if it contains "RINP>"; otherwise nothing is
                ' shown and no error is raised.
                If mStr.Contains("RINP>") Then
                    ' The 56 characters after the first five, read as hex pairs, give the bytes;
                    ' only bytes 0 to 15 are used, as four Singles of four bytes each for channels
                    ' 1 to 4.
                    Dim mByteData As Byte() = ConvValueAsciiToByte(mStr.Substring(5, 56), 56)
                    ' BitConverter reads the four bytes in the platform's byte order, so the
                    ' device's hex text must be in that order for the value to come out right.
                    Dim mAI1Value As Single = BitConverter.ToSingle(mByteData, 0)
                    Dim mAI2Value As Single = BitConverter.ToSingle(mByteData, 4)
                    Dim mAI3Value As Single = BitConverter.ToSingle(mByteData, 8)
                    Dim mAI4Value As Single = BitConverter.ToSingle(mByteData, 12)

                    'statusStrip
                    tlsLabel.Text = "Read AI value completely"
                    tmrShowSt.Enabled = True

                    If numChCmp.Value = 1 Then
                        ' Each channel's own decimal-point setting on the main display picks its
                        ' format from Format_Point.
                        txtAiValue.Text = mAI1Value.ToString(Format_Point(mHwConfig.MainDisp.numAi1Point.Value))
                    ElseIf numChCmp.Value = 2 Then
                        txtAiValue.Text = mAI2Value.ToString(Format_Point(mHwConfig.MainDisp.numAi2Point.Value))
                    ElseIf numChCmp.Value = 3 Then
                        txtAiValue.Text = mAI3Value.ToString(Format_Point(mHwConfig.MainDisp.numAi3Point.Value))
                    ElseIf numChCmp.Value = 4 Then
                        txtAiValue.Text = mAI4Value.ToString(Format_Point(mHwConfig.MainDisp.numAi4Point.Value))
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Utility")
        End Try

    End Sub

    ''' <summary>
    ''' Asks before sending the save command. Cancel keeps the form open and No closes it without
    ''' sending. Yes sends the command and, once the send succeeds, closes the form whether or not
    ''' the reply holds "SVCR&gt;OK".
    ''' </summary>
    Private Sub btnSvCmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvCmp.Click
        'statusStrip
        tlsLabel.Text = ""

        If mHwConfig.CurrentChannel Is Nothing Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If
        If mHwConfig.CurrentChannel.Connected = False Then
            MessageBox.Show("USB Port is disconnected", "Utility")
            Exit Sub
        End If

        Dim mResponse As DialogResult
        mResponse = MessageBox.Show("Do you want to save these values into flash?", "Utility", MessageBoxButtons.YesNoCancel)
        If mResponse = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        ElseIf mResponse = Windows.Forms.DialogResult.No Then
            Me.Close()
            Exit Sub
        End If

        Dim mAscii As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFSVCR" & Chr(13))
        ' A shorter receive timeout than the 5000 used for the input read.
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000
        If Not mHwConfig.CurrentChannel.SendMessage(mAscii) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
        Else
            'statusStrip
            tlsLabel.Text = "Save config to flash completely"
            ' The success text is set as soon as the send succeeds, before the reply is checked;
            ' the timer clears it on its next tick.
            tmrShowSt.Enabled = True

            Dim mByte() As Byte = mHwConfig.CurrentChannel.GetByteData()
            Dim mStr As String = System.Text.Encoding.ASCII.GetString(mByte)

            ' A reply without "SVCR>OK" only adds a failure message; the form still closes.
            If Not mStr.Contains("SVCR>OK") Then
                MessageBox.Show("Save config fail", "Utility")
            End If
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Turns pairs of hex digits into bytes: byte n comes from characters 2n and 2n+1, e.g. "0A1B"
    ''' gives 10 and 27, and bytes whose pair starts beyond the text stay 0. With the 56-character
    ''' text and length 56 passed here, n runs to 55 but only n up to 27 finds text (index 54 is
    ''' below 56, 56 is not), so bytes 28 to 55 stay zero.
    ''' </summary>
    Private Function ConvValueAsciiToByte(ByVal xAscii As String, ByVal xByteLength As Integer) As Byte()
        ' xAscii -> 2355800000......
        '           23558000
        Dim mByteData(xByteLength - 1) As Byte
        Dim mIndex As Integer

        For n As Integer = 0 To xByteLength - 1
            mByteData(n) = 0

            mIndex = n * 2
            If mIndex < xAscii.Length Then
                ' The "&H" prefix makes the Visual Basic string-to-Byte conversion read the pair
                ' as hexadecimal; a pair that is not hex throws InvalidCastException.
                mByteData(n) = CType("&H" & xAscii.Substring(mIndex, 2), Byte)
            End If
        Next

        Return mByteData
    End Function

    ''' <summary>
    ''' The same input read as the end of brnWrCmp_Click, without writing any compensation first; a
    ''' failed send shows the channel's error text.
    ''' </summary>
    Private Sub btnReadAi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadAi.Click
        'statusStrip
        tlsLabel.Text = ""


        Dim mAscii As Byte() = System.Text.Encoding.ASCII.GetBytes("#FFRINP" & Chr(13))
        mHwConfig.CurrentChannel.ReceiveTimeout = 5000
        If Not mHwConfig.CurrentChannel.SendMessage(mAscii) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
        Else
            Dim mByte() As Byte = mHwConfig.CurrentChannel.GetByteData()
            Dim mStr As String = System.Text.Encoding.ASCII.GetString(mByte)

            If mStr.Contains("RINP>") Then
                Dim mByteData As Byte() = ConvValueAsciiToByte(mStr.Substring(5, 56), 56)
                Dim mAI1Value As Single = BitConverter.ToSingle(mByteData, 0)
                Dim mAI2Value As Single = BitConverter.ToSingle(mByteData, 4)
                Dim mAI3Value As Single = BitConverter.ToSingle(mByteData, 8)
                Dim mAI4Value As Single = BitConverter.ToSingle(mByteData, 12)

                'statusStrip
                tlsLabel.Text = "Read AI value completely"
                tmrShowSt.Enabled = True

                If numChCmp.Value = 1 Then
                    txtAiValue.Text = mAI1Value.ToString(Format_Point(mHwConfig.MainDisp.numAi1Point.Value))
                ElseIf numChCmp.Value = 2 Then
                    txtAiValue.Text = mAI2Value.ToString(Format_Point(mHwConfig.MainDisp.numAi2Point.Value))
                ElseIf numChCmp.Value = 3 Then
                    txtAiValue.Text = mAI3Value.ToString(Format_Point(mHwConfig.MainDisp.numAi3Point.Value))
                ElseIf numChCmp.Value = 4 Then
                    txtAiValue.Text = mAI4Value.ToString(Format_Point(mHwConfig.MainDisp.numAi4Point.Value))
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the previous channel's input reading and reloads the three text boxes from the newly
    ''' selected channel's object without reading the device, so text typed for the previous channel
    ''' is replaced.
    ''' </summary>
    Private Sub numChCmp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numChCmp.ValueChanged
        'statusStrip
        txtAiValue.Text = ""
        tlsLabel.Text = ""

        ' With no CL29 the binding sources hold only a Type, so the casts below would fail; the
        ' handler stops here.
        If mHwConfig Is Nothing Then Exit Sub

        Dim mTempReal As Single = 0
        If numChCmp.Value = 1 Then
            mTempReal = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Zero_Compensate
            txtZeroCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Span_Compensate
            txtSpanCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo1.DataSource, bcAnalogWr).Bias_Compensate
            txtBiasCmp.Text = mTempReal.ToString("F7")
        ElseIf numChCmp.Value = 2 Then
            mTempReal = CType(BscAnalogInfo2.DataSource, bcAnalogWr).Zero_Compensate
            txtZeroCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo2.DataSource, bcAnalogWr).Span_Compensate
            txtSpanCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo2.DataSource, bcAnalogWr).Bias_Compensate
            txtBiasCmp.Text = mTempReal.ToString("F7")
        ElseIf numChCmp.Value = 3 Then
            mTempReal = CType(BscAnalogInfo3.DataSource, bcAnalogWr).Zero_Compensate
            txtZeroCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo3.DataSource, bcAnalogWr).Span_Compensate
            txtSpanCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo3.DataSource, bcAnalogWr).Bias_Compensate
            txtBiasCmp.Text = mTempReal.ToString("F7")
        ElseIf numChCmp.Value = 4 Then
            mTempReal = CType(BscAnalogInfo4.DataSource, bcAnalogWr).Zero_Compensate
            txtZeroCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo4.DataSource, bcAnalogWr).Span_Compensate
            txtSpanCmp.Text = mTempReal.ToString("F7")
            mTempReal = CType(BscAnalogInfo4.DataSource, bcAnalogWr).Bias_Compensate
            txtBiasCmp.Text = mTempReal.ToString("F7")
        End If
    End Sub

    ''' <summary>
    ''' One-shot: clears the status text on the first tick after a handler enables the timer, then
    ''' stops itself.
    ''' </summary>
    Private Sub tmrShowSt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowSt.Tick
        tlsLabel.Text = ""
        tmrShowSt.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs when the form first loads: reads compensation from the device and fills the bindings
    ''' and text boxes, the same read-back sequence that follows a write.
    ''' </summary>
    Private Sub CompensateForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CL29 must be assigned before the form loads, or the device read is skipped.
        If mHwConfig Is Nothing Then Exit Sub

        ' A failed read shows the device's error, and the form keeps the values it held.
        If Not mHwConfig.DoRegProg("ReadAIComp", "") Then
            MessageBox.Show(mHwConfig.ErrMessage, "Utility")
            Exit Sub
        End If

        ' Update New data to object class ( ScanCard class )
        mHwConfig.UpdateObjectData()

        ' Update New data from object class (  ScanCard class ) to Used class
        RefreshAllBindingSource()

        'Not use Bindingsource'Not use Bindingsource
        ' Multiply Convert content to UI
        GetFromNonBindingData()

        'statusStrip
        tlsLabel.Text = ""
    End Sub
End Class
