' Reads and writes a per-channel counter on the connected device through the hardware object's
' current channel, using ASCII commands ended by a carriage return. The channel number and counter
' value are sent as hexadecimal text built from little-endian bytes. A read happens when the form
' loads, when Read is clicked and whenever the channel number changes. The hardware object must be
' assigned through CLxx before the form is shown, because both the read and the write go through
' it.
Imports MELVANEX.ML2000XX
Imports System.IO.Ports


Public Class PresetForm
    Private mGarveFen As MELVANEX.bpGarveFen
    Private mModelConfig As MELVANEX.ModelConfig

    ''' <summary>
    ''' Stores the two references passed in and always returns True.
    ''' </summary>
    Public Function InitData(ByVal xGarvefen As MELVANEX.bpGarveFen, ByVal xModelConfig As MELVANEX.ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig
        Return True
    End Function

#Region "ML2000 Hardware Configuration Form"
    ''' <summary>
    ''' Assigned from outside through CLxx. It provides the current channel and the main display's
    ''' system info.
    ''' </summary>
    Private WithEvents mHwConfig As ML2000
    Public Property CLxx() As ML2000
        Get
            CLxx = mHwConfig
        End Get
        Set(ByVal value As ML2000)
            mHwConfig = value
        End Set

    End Property


    ''' <summary>
    ''' Refreshed from the main display's data source before each read or write. It supplies the
    ''' model name used as the message box title.
    ''' </summary>
    Private mSystem As bcSystemInfo

    ''' <summary>
    ''' ch is zero-based (the channel box value minus 1). If there is no hardware object, no channel
    ''' or no connection, the method returns without touching the counter box.
    ''' </summary>
    Private Sub Read_Counter(ByVal ch As Integer)
        If Not mHwConfig Is Nothing Then
            mSystem = CType(mHwConfig.MainDisp.BscSystemInfo.DataSource, bcSystemInfo)
            If Not mHwConfig.CurrentChannel Is Nothing Then
                If mHwConfig.CurrentChannel.Connected Then
                    Dim mData As Byte()
                    Dim ByteArray As Byte()
                    Dim str As String = ""

                    ' On a little-endian machine the four-byte integer starts with its lowest
                    ' byte, so keeping one byte keeps the channel number. For example, ch = 2
                    ' becomes "02" and the command "#FFRCNT02" followed by CR.
                    mData = BitConverter.GetBytes(ch)

                    Array.Resize(mData, 1)
                    str = ConvByteToAscii(mData)

                    ByteArray = System.Text.Encoding.ASCII.GetBytes("#FFRCNT" & str & vbCr)

                    mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                    If (mHwConfig.CurrentChannel.SendMessage(ByteArray) = False) Then
                        MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, mSystem.Model_Name)
                    Else
                        ByteArray = mHwConfig.CurrentChannel.GetByteData
                        str = System.Text.Encoding.ASCII.GetString(ByteArray)
                        Dim wCnt As UInt32 = 0

                        ' An error reply is caught before parsing, so the fixed-position substring
                        ' below only runs on a normal reply.
                        If str.Contains("ERROR") Then
                            txtCounter.Text = "Try again."
                            Exit Sub
                        End If

                        ' The reply carries the counter as 8 hex characters starting at index 5.
                        ' Those become 4 bytes (the other 4 stay zero) and are read as a
                        ' little-endian UInt32. For example, "0A000000" gives bytes 0A 00 00 00,
                        ' which is 10.
                        wCnt = BitConverter.ToUInt32(ConvValueAsciiToByte(str.Substring(5, 8), 8), 0)

                        txtCounter.Text = wCnt.ToString
                    End If
                Else
                    Exit Sub
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Turns each byte into two uppercase hex digits, so the output is twice as long as the input.
    ''' An empty array gives an empty string.
    ''' </summary>
    Private Function ConvByteToAscii(ByVal xByte() As Byte) As String
        Dim s As String = ""
        For i As Integer = 0 To xByte.Length - 1
            s &= xByte(i).ToString("X2")
        Next
        Return s
    End Function
    ''' <summary>
    ''' Parses pairs of hex characters into bytes. Any byte position past the end of the text stays
    ''' 0, so the result always has xByteLength bytes.
    ''' </summary>
    Private Function ConvValueAsciiToByte(ByVal xAscii As String, ByVal xByteLength As Integer) As Byte()
        Dim ByteArray(xByteLength - 1) As Byte
        Dim s As Integer
        For i As Integer = 0 To xByteLength - 1
            ByteArray(i) = 0

            s = i * 2
            If s < xAscii.Length Then
                ByteArray(i) = CByte("&H" & xAscii.Substring(s, 2))
            End If
        Next
        Return ByteArray
    End Function

#End Region

    Private Sub btnRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRead.Click
        Read_Counter(numCh.Value - 1)
    End Sub

    Private Sub PresetForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Read_Counter(numCh.Value - 1)
    End Sub

    ''' <summary>
    ''' Sends the counter box value as the new preset for the selected channel. It must be a whole
    ''' number from 0 to 4294967295, which is the UInt32 range.
    ''' </summary>
    Private Sub btnWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWrite.Click
        mSystem = CType(mHwConfig.MainDisp.BscSystemInfo.DataSource, bcSystemInfo)
        If Not mHwConfig.CurrentChannel Is Nothing Then
            If mHwConfig.CurrentChannel.Connected Then
                Dim wCnt As Long = 0
                Dim mData() As Byte
                Dim ByteArray() As Byte
                Dim str As String
                mData = BitConverter.GetBytes(Convert.ToInt32(numCh.Value) - 1)
                Array.Resize(mData, 1)
                str = ConvByteToAscii(mData)

                Try
                    ' CLng throws InvalidCastException for text that is not numeric; that case is
                    ' reported and the write is abandoned.
                    wCnt = CLng(txtCounter.Text)
                Catch ex As InvalidCastException
                    MessageBox.Show("This value is not a number, please make sure that the value is a number.", mSystem.Model_Name)
                    Exit Sub
                End Try
                If wCnt > 4294967295 Then
                    MessageBox.Show("This value is more than 4294967295, please make sure that the value is in range.", mSystem.Model_Name)
                    Exit Sub
                End If

                If wCnt < 0 Then
                    MessageBox.Show("This value is less than 0, please make sure that the value is in range.", mSystem.Model_Name)
                    Exit Sub
                End If

                ' The command is channel hex followed by the counter as four little-endian bytes.
                ' For example, channel 1 (byte 00) and 300 give "#FFWCNT002C010000" followed by
                ' CR.
                mData = BitConverter.GetBytes(CUInt(wCnt))

                str &= ConvByteToAscii(mData)

                ByteArray = System.Text.Encoding.ASCII.GetBytes("#FFWCNT" & str & vbCr)
                mHwConfig.CurrentChannel.ReceiveTimeout = 1000
                If (mHwConfig.CurrentChannel.SendMessage(ByteArray) = False) Then
                    MessageBox.Show(mHwConfig.CurrentChannel.ErrMessage, "Utility")
                    Exit Sub
                Else
                    ByteArray = mHwConfig.CurrentChannel.GetByteData
                    str = System.Text.Encoding.ASCII.GetString(ByteArray)
                    ' A success message is shown only when the reply contains "WCNT>OK". Any other
                    ' reply produces no message.
                    If str.Contains("WCNT>OK") Then
                        MessageBox.Show("Preset counter successfully", mSystem.Model_Name)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Changing the channel reads that channel's counter at once, which replaces any value typed
    ''' but not yet written.
    ''' </summary>
    Private Sub numCh_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numCh.ValueChanged
        Read_Counter(numCh.Value - 1)
    End Sub
End Class
