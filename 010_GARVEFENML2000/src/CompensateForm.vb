' Edits and writes the zero, span and bias compensation values of four analog input channels on a
' device reached through an HwConfigBase. Assigning CLxx binds four binding sources to rows 0–3 of
' the "Analog_Wr" table. The three text boxes are not bound, so GetFromNonBindingData copies the
' selected channel's values into them and SetToNonBindingData copies them back. Writing goes
' through UpdateRegData and the "WriteAIComp" register program, then reads back with "ReadAIComp"
' and UpdateObjectData so the boxes show what the device holds. Two other buttons send raw ASCII
' commands over CurrentChannel, and CLxx must be set before the form loads or Load reads nothing.
Imports MELVANEX

Public Class CompensateForm
    Private mGarveFen As bpGarveFen
    Private mModelConfig As ModelConfig
    Private WithEvents mHwConfig As HwConfigBase
    ''' <summary>
    ''' The index is the number of decimal places, so a "Point" value of 2 selects "F2" and shows
    ''' 1.23456 as "1.23". Only 0 to 3 are valid indexes.
    ''' </summary>
    Private Format_Point() As String = {"F0", "F1", "F2", "F3"}

    ''' <summary>
    ''' Stores both references and always returns True. Nothing else in this form reads them.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As bpGarveFen, ByVal xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        Return True
    End Function

    ''' <summary>
    ''' The setter is where the form gets its data. Channel n (1–4) maps to row n-1 of "Analog_Wr",
    ''' so that table needs at least four rows.
    ''' </summary>
    Public Property CLxx() As HwConfigBase
        Get
            Return mHwConfig
        End Get
        Set(ByVal xNewValue As HwConfigBase)
            Dim xValue As Single
            mHwConfig = xNewValue
            If mHwConfig Is Nothing Then
                ' With no config, each binding source gets only the item type, which gives the
                ' bound controls a schema but no row.
                BscAnalogInfo1.DataSource = GetType(bcAnalogWr)
                BscAnalogInfo2.DataSource = GetType(bcAnalogWr)
                BscAnalogInfo3.DataSource = GetType(bcAnalogWr)
                BscAnalogInfo4.DataSource = GetType(bcAnalogWr)
            Else
                BscAnalogInfo1.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(0))
                BscAnalogInfo2.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(1))
                BscAnalogInfo3.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(2))
                BscAnalogInfo4.DataSource = New bcAnalogWr(mHwConfig.GetPageDT("Analog_Wr").Rows(3))
                ' Refreshing before GetFromNonBindingData lets the bound controls and the unbound
                ' text boxes show the same new row objects.
                RefreshAllBindingSource()
                GetFromNonBindingData()
            End If
            ' These lines always read BscAnalogInfo1, so after assignment the text boxes hold
            ' channel 1's values whatever numChCmp shows. "F7" keeps seven decimals so small
            ' compensation values keep their precision.
            xValue = 0
            xValue = BscAnalogInfo1.DataSource.Zero_Compensate
            txtZeroCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo1.DataSource.Span_Compensate
            txtSpanCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo1.DataSource.Bias_Compensate
            txtBiasCmp.Text = xValue.ToString("F7")
            tlsLabel.Text = ""
        End Set
    End Property

    ''' <summary>
    ''' ResetCurrentItem makes bound controls re-read the current object. This is needed after
    ''' UpdateObjectData changes the objects behind the binding sources without their knowledge.
    ''' </summary>
    Private Sub RefreshAllBindingSource()
        BscAnalogInfo1.ResetCurrentItem()
        BscAnalogInfo2.ResetCurrentItem()
        BscAnalogInfo3.ResetCurrentItem()
        BscAnalogInfo4.ResetCurrentItem()
    End Sub

    ''' <summary>
    ''' numChCmp picks the binding source (1 gives BscAnalogInfo1, and so on). Any other value
    ''' leaves the text boxes as they are.
    ''' </summary>
    Private Sub GetFromNonBindingData()
        Dim xValue As Single = 0
        If (numChCmp.Value = 1) Then
            xValue = BscAnalogInfo1.DataSource.Zero_Compensate
            txtZeroCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo1.DataSource.Span_Compensate
            txtSpanCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo1.DataSource.Bias_Compensate
            txtBiasCmp.Text = xValue.ToString("F7")
        ElseIf (numChCmp.Value = 2) Then
            xValue = BscAnalogInfo2.DataSource.Zero_Compensate
            txtZeroCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo2.DataSource.Span_Compensate
            txtSpanCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo2.DataSource.Bias_Compensate
            txtBiasCmp.Text = xValue.ToString("F7")
        ElseIf (numChCmp.Value = 3) Then
            xValue = BscAnalogInfo3.DataSource.Zero_Compensate
            txtZeroCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo3.DataSource.Span_Compensate
            txtSpanCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo3.DataSource.Bias_Compensate
            txtBiasCmp.Text = xValue.ToString("F7")
        ElseIf (numChCmp.Value = 4) Then
            xValue = BscAnalogInfo4.DataSource.Zero_Compensate
            txtZeroCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo4.DataSource.Span_Compensate
            txtSpanCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo4.DataSource.Bias_Compensate
            txtBiasCmp.Text = xValue.ToString("F7")
        End If
    End Sub

    ''' <summary>
    ''' Reverses GetFromNonBindingData for the selected channel only. Convert.ToSingle throws on
    ''' text that is not a number, and brnWrCmp_Click's Catch turns that into a message box before
    ''' anything is sent.
    ''' </summary>
    Private Sub SetToNonBindingData()
        If (numChCmp.Value = 1) Then
            BscAnalogInfo1.DataSource.Zero_Compensate() = Convert.ToSingle(txtZeroCmp.Text)
            BscAnalogInfo1.DataSource.Span_Compensate() = Convert.ToSingle(txtSpanCmp.Text)
            BscAnalogInfo1.DataSource.Bias_Compensate() = Convert.ToSingle(txtBiasCmp.Text)
        ElseIf (numChCmp.Value = 2) Then
            BscAnalogInfo2.DataSource.Zero_Compensate() = Convert.ToSingle(txtZeroCmp.Text)
            BscAnalogInfo2.DataSource.Span_Compensate() = Convert.ToSingle(txtSpanCmp.Text)
            BscAnalogInfo2.DataSource.Bias_Compensate() = Convert.ToSingle(txtBiasCmp.Text)
        ElseIf (numChCmp.Value = 3) Then
            BscAnalogInfo3.DataSource.Zero_Compensate() = Convert.ToSingle(txtZeroCmp.Text)
            BscAnalogInfo3.DataSource.Span_Compensate() = Convert.ToSingle(txtSpanCmp.Text)
            BscAnalogInfo3.DataSource.Bias_Compensate() = Convert.ToSingle(txtBiasCmp.Text)
        ElseIf (numChCmp.Value = 4) Then
            BscAnalogInfo4.DataSource.Zero_Compensate() = Convert.ToSingle(txtZeroCmp.Text)
            BscAnalogInfo4.DataSource.Span_Compensate() = Convert.ToSingle(txtSpanCmp.Text)
            BscAnalogInfo4.DataSource.Bias_Compensate() = Convert.ToSingle(txtBiasCmp.Text)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilt from row 0 of "SystemInfo" at the start of each handler and used only for Model_Name
    ''' as the message box caption.
    ''' </summary>
    Dim mSystem As bcSystemInfo
    Private Sub brnWrCmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles brnWrCmp.Click
        mSystem = New bcSystemInfo(mHwConfig.GetPageDT("SystemInfo").Rows(0))
        tlsLabel.Text = ""
        ' A missing channel and a closed channel both show the same disconnect message and stop
        ' before any confirmation is asked.
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If
        If (mHwConfig.CurrentChannel.Connected = False) Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        If (MessageBox.Show("Do you want to compensate this channel?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No) Then
            Exit Sub
        End If

        Try
            ' The order matters. The text boxes go into the row object, then UpdateRegData is
            ' called before "WriteAIComp" so the write sees the edited values rather than the old
            ' ones.
            Call SetToNonBindingData()
            mHwConfig.UpdateRegData()

            If (mHwConfig.DoRegProg("WriteAIComp", "") = False) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            ' The status is set as soon as the write succeeds. If the read-back below then fails,
            ' the label still reports a finished write while the error box appears.
            tlsLabel.Text = "Write compensate value completely"
            ' Starts the timer whose Tick clears this status after one interval.
            tmrShowSt.Enabled = True

            ' Reading back and running UpdateObjectData replaces the edited values with what the
            ' device now reports, so the boxes show the stored values rather than the typed ones.
            If (mHwConfig.DoRegProg("ReadAIComp", "") = False) Then
                Throw New Exception(mHwConfig.ErrMessage)
            End If
            mHwConfig.UpdateObjectData()
            RefreshAllBindingSource()
            GetFromNonBindingData()
        Catch ex As Exception
            MessageBox.Show(ex.Message, mSystem.Model_Name)
        End Try
    End Sub

    Private Sub btnSvCmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSvCmp.Click
        Dim xMsg() As Byte
        Dim xReadAscii As String
        Dim xReadByte() As Byte

        mSystem = New bcSystemInfo(mHwConfig.GetPageDT("SystemInfo").Rows(0))
        tlsLabel.Text = ""
        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If
        If (mHwConfig.CurrentChannel.Connected = False) Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        If (MessageBox.Show("Do you want to save these values into flash?", mSystem.Model_Name, MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No) Then
            Exit Sub
        End If

        ' The command is plain ASCII ended by a carriage return. A one-second receive timeout
        ' limits how long GetByteData can wait for the reply.
        xMsg = System.Text.ASCIIEncoding.ASCII.GetBytes("#FFSVCR" & vbCr)
        mHwConfig.CurrentChannel.ReceiveTimeout = 1000

        ' A send failure shows the channel's own error text and does not try to read a reply.
        If (mHwConfig.CurrentChannel.SendMessage(xMsg) = False) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If
        ' The status text and the OK box appear only if the reply contains "SVCR>OK"; otherwise
        ' a failure message is shown.
        xReadByte = mHwConfig.CurrentChannel.GetByteData
        xReadAscii = System.Text.ASCIIEncoding.ASCII.GetString(xReadByte)
        If (xReadAscii.Contains("SVCR>OK")) Then
            tlsLabel.Text = "Save config to flash completely"
            tmrShowSt.Enabled = True
            MessageBox.Show("Save Config OK", mSystem.Model_Name)
        Else
            MessageBox.Show("Save Config failed", mSystem.Model_Name)
        End If
    End Sub

    ''' <summary>
    ''' Turns a hex string into xByteLength bytes, two characters per byte: byte i comes from
    ''' characters 2i and 2i+1. For example, "0A1B" with length 3 gives 0x0A, 0x1B, 0. Bytes past
    ''' the end of the string stay zero.
    ''' </summary>
    Private Function ConvValueAsciiToByte(ByVal xAscii As String, ByVal xByteLength As Integer) As Byte()
        Dim xReturn(xByteLength - 1) As Byte
        Dim i As Integer
        Dim j As Integer
        For i = 0 To xByteLength - 1
            xReturn(i) = 0
            j = i * 2
            If (j < xAscii.Length) Then
                xReturn(i) = CByte("&H" & xAscii.Substring(j, 2))
            End If
        Next
        Return xReturn
    End Function

    Private Sub btnReadAi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadAi.Click

        Dim xMsg() As Byte
        Dim xReadAscii As String
        Dim xReadByte() As Byte

        mSystem = New bcSystemInfo(mHwConfig.GetPageDT("SystemInfo").Rows(0))
        tlsLabel.Text = ""

        If (mHwConfig.CurrentChannel Is Nothing) Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If
        If (mHwConfig.CurrentChannel.Connected = False) Then
            MessageBox.Show("USB Port is disconnected", mSystem.Model_Name)
            Exit Sub
        End If

        xMsg = System.Text.ASCIIEncoding.ASCII.GetBytes("#FFRINP" & vbCr)
        ' The timeout is five seconds here, longer than the one second used for the flash save.
        mHwConfig.CurrentChannel.ReceiveTimeout = 5000

        If (mHwConfig.CurrentChannel.SendMessage(xMsg) = False) Then
            MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If
        xReadByte = mHwConfig.CurrentChannel.GetByteData
        xReadAscii = System.Text.ASCIIEncoding.ASCII.GetString(xReadByte)
        ' IndexOf finds "RINP>" anywhere, and the Substring below starts from that position.
        Dim xPos As Integer = xReadAscii.IndexOf("RINP>")
        ' The check makes sure 56 characters follow the 5-character marker, so the Substring
        ' cannot run past the reply.
        If (xPos >= 0 AndAlso xReadAscii.Length >= xPos + 5 + 4 * 14) Then
            ' ConvValueAsciiToByte takes two characters per byte, so the 56 characters fill bytes
            ' 0–27 and bytes 28–55 stay zero. Only the first 16 bytes (32 hex characters) feed the
            ' four values.
            xReadByte = ConvValueAsciiToByte(xReadAscii.Substring(xPos + 5, 4 * 14), 4 * 14)
            ' Each value is four bytes at offsets 0, 4, 8 and 12, read in the machine's byte
            ' order.
            Dim mAi1 As Single = BitConverter.ToSingle(xReadByte, 0)
            Dim mAi2 As Single = BitConverter.ToSingle(xReadByte, 4)
            Dim mAi3 As Single = BitConverter.ToSingle(xReadByte, 4 * 2)
            Dim mAi4 As Single = BitConverter.ToSingle(xReadByte, 4 * 3)
            tlsLabel.Text = "Read AI value completely"
            tmrShowSt.Enabled = True

            ' Only the selected channel's value is shown, formatted with the "Point" column of the
            ' matching "Analog_Info" row. Each branch exits once it has written the box.
            If (numChCmp.Value = 1) Then
                txtAiValue.Text = mAi1.ToString(Format_Point(mHwConfig.GetPageDT("Analog_Info").Rows(0)("Point")))
                Exit Sub
            End If
            If (numChCmp.Value = 2) Then
                txtAiValue.Text = mAi2.ToString(Format_Point(mHwConfig.GetPageDT("Analog_Info").Rows(1)("Point")))
                Exit Sub
            End If
            If (numChCmp.Value = 3) Then
                txtAiValue.Text = mAi3.ToString(Format_Point(mHwConfig.GetPageDT("Analog_Info").Rows(2)("Point")))
                Exit Sub
            End If
            If (numChCmp.Value = 4) Then
                txtAiValue.Text = mAi4.ToString(Format_Point(mHwConfig.GetPageDT("Analog_Info").Rows(3)("Point")))
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the old AI reading and status, because they belonged to the previously selected
    ''' channel.
    ''' </summary>
    Private Sub numChCmp_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numChCmp.ValueChanged
        Dim xValue As Single
        txtAiValue.Text = ""
        tlsLabel.Text = ""
        ' Before CLxx is set the binding sources hold no row objects, so nothing is read from
        ' them.
        If (mHwConfig Is Nothing) Then
            Exit Sub
        End If
        xValue = 0
        If (numChCmp.Value = 1) Then
            xValue = BscAnalogInfo1.DataSource.Zero_Compensate
            txtZeroCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo1.DataSource.Span_Compensate
            txtSpanCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo1.DataSource.Bias_Compensate
            txtBiasCmp.Text = xValue.ToString("F7")
        ElseIf (numChCmp.Value = 2) Then
            xValue = BscAnalogInfo2.DataSource.Zero_Compensate
            txtZeroCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo2.DataSource.Span_Compensate
            txtSpanCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo2.DataSource.Bias_Compensate
            txtBiasCmp.Text = xValue.ToString("F7")
        ElseIf (numChCmp.Value = 3) Then
            xValue = BscAnalogInfo3.DataSource.Zero_Compensate
            txtZeroCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo3.DataSource.Span_Compensate
            txtSpanCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo3.DataSource.Bias_Compensate
            txtBiasCmp.Text = xValue.ToString("F7")
        ElseIf (numChCmp.Value = 4) Then
            xValue = BscAnalogInfo4.DataSource.Zero_Compensate
            txtZeroCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo4.DataSource.Span_Compensate
            txtSpanCmp.Text = xValue.ToString("F7")
            xValue = BscAnalogInfo4.DataSource.Bias_Compensate
            txtBiasCmp.Text = xValue.ToString("F7")
        End If
    End Sub

    ''' <summary>
    ''' One tick is enough to clear the status: disabling the timer stops further ticks until a
    ''' handler enables it again.
    ''' </summary>
    Private Sub tmrShowSt_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrShowSt.Tick
        tlsLabel.Text = ""
        tmrShowSt.Enabled = False
    End Sub

    Private Sub CompensateForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If (mHwConfig Is Nothing) Then
            Exit Sub
        End If
        ' The compensation values are read from the device on open. A failed read shows the
        ' device's error message.
        If (mHwConfig.DoRegProg("ReadAIComp", "") = False) Then
            mSystem = New bcSystemInfo(mHwConfig.GetPageDT("SystemInfo").Rows(0))
            MessageBox.Show(mHwConfig.ErrMessage, mSystem.Model_Name)
            Exit Sub
        End If
        ' Same sequence as after a write: device data goes into objects, bindings refresh, then
        ' the unbound boxes are filled for the selected channel.
        mHwConfig.UpdateObjectData()
        RefreshAllBindingSource()
        GetFromNonBindingData()
        tlsLabel.Text = ""
    End Sub
End Class
