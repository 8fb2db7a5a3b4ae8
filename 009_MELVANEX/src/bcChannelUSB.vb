' Wraps a serial port as a bcChannel that sends byte or ASCII-string commands and polls for the
' replies. The byte methods stop at an end-of-frame byte or at a fixed byte count, and they store
' the reply in mRxBuffer for GetByteData. The string methods stop once the collected text contains
' a terminator, and they store it in mStrOut for GetString. The connect, disconnect, send and read
' methods catch exceptions, keep the message for ErrMessage and return False. The send methods
' discard unread input before writing, so stale bytes are not taken as part of the reply.
Imports System.IO.Ports

Public Class bcChannelUSB
    Implements bcChannel

    ''' <summary>
    ''' Exact byte count that SendMsgCount waits for; it also sizes mRxBuffer there, so set it
    ''' before calling SendMsgCount.
    ''' </summary>
    Private mNumCount As Integer = 0
    Private mErrMessage As String
    ''' <summary>
    ''' SendMessage uses only the code of this string's first character as the terminator, and an
    ''' empty value makes Asc throw, which is reported as a failure; ReadMessage ignores this field.
    ''' </summary>
    Public EndOfFrameChar As String = vbCr
    Private mCOMPort As New SerialPort
    ''' <summary>
    ''' Last binary reply: replaced by SendMessage and ReadMessage, resized in place by SendMsgCount
    ''' and set to Nothing by ClearRevBuffer.
    ''' </summary>
    Private mRxBuffer() As Byte = Nothing
    ''' <summary>
    ''' Scratch array that becomes mRxBuffer, so both fields end up referring to the same array.
    ''' </summary>
    Private vReceived() As Byte
    ''' <summary>
    ''' Last text reply from SendString or ReadString; ClearRevBuffer resets it to an empty string.
    ''' </summary>
    Private mStrOut As String = ""

    Public ReadOnly Property ErrMessage() As String Implements bcChannel.ErrMessage
        Get
            Return mErrMessage
        End Get
    End Property

    Public WriteOnly Property NumCount() As Integer Implements bcChannel.NumCount
        Set(ByVal value As Integer)
            mNumCount = value
        End Set
    End Property

    Public ReadOnly Property COMPort() As SerialPort
        Get
            Return mCOMPort
        End Get
    End Property

    Public Function Connect() As Boolean Implements bcChannel.Connect
        Try
            ' Open throws if the port is already open or cannot be opened; the message is kept and
            ' the function returns False.
            mCOMPort.Open()
            Return mCOMPort.IsOpen
        Catch err As Exception
            mErrMessage = err.Message
            Return False
        End Try
    End Function

    Public ReadOnly Property Connected() As Boolean Implements bcChannel.Connected
        Get
            Return mCOMPort.IsOpen
        End Get
    End Property

    Public Function Disconnect() As Boolean Implements bcChannel.Disconnect
        Dim ret As Boolean
        Try
            ' Closes only an open port, so disconnecting a closed port still returns True.
            If mCOMPort.IsOpen = True Then
                mCOMPort.Close()
            End If
            ret = True
        Catch err As Exception
            mErrMessage = err.Message
            ret = False
        End Try

        Return ret
    End Function

    Public WriteOnly Property ReceiveTimeout() As Integer Implements bcChannel.ReceiveTimeout
        Set(ByVal value As Integer)
            ' set read timeout
            mCOMPort.ReadTimeout = value
        End Set
    End Property

    Public Function ChkRecvTmo() As Boolean Implements bcChannel.ChkRecvTmo
        ' True means no positive read timeout is set (0 or SerialPort.InfiniteTimeout, -1), so
        ' reads can wait without limit.
        If (mCOMPort.ReadTimeout <= 0) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Property SendTimeout() As Integer Implements bcChannel.SendTimeout
        Set(ByVal value As Integer)
            ' set write timeout
            mCOMPort.WriteTimeout = value
        End Set
        Get
            Return mCOMPort.WriteTimeout
        End Get
    End Property

    Public Function SendMessage(ByVal xByteData() As Byte) As Boolean Implements bcChannel.SendMessage
        Dim numBytesRead As Integer = 0
        Dim Received(799) As Byte
        Dim loopFlag As Integer = 0


        Try
            ' Get the amount of bytes in the buffer and clear them
            If mCOMPort.BytesToRead > 0 Then
                mCOMPort.ReadExisting()
            End If

            ' send command
            mCOMPort.Write(xByteData, 0, xByteData.Length)
        Catch err As Exception
            mErrMessage = err.Message
            Return False
        End Try

        Try

            Dim nTimeout As Integer
            Dim nNumberOfBytes As Integer
            nTimeout = mCOMPort.ReadTimeout
            Dim EOFByte As Integer = Asc(EndOfFrameChar)

            ' Each pass sleeps 50 ms, then Read blocks for up to ReadTimeout. When no data comes,
            ' Read throws a TimeoutException, which ends the loop through the catch with False.
            While loopFlag = 0

                ' wait for 50ms
                Threading.Thread.Sleep(50)

                ' read data
                nNumberOfBytes = 800 - numBytesRead
                nNumberOfBytes = mCOMPort.Read(Received, numBytesRead, nNumberOfBytes)
                If (nNumberOfBytes > 0) Then

                    mCOMPort.ReadTimeout = nTimeout

                    ' End of frame
                    Dim chkEOFchar As Boolean = False
                    ' Scans only the bytes added by this read. For example, with 5 bytes held and
                    ' 3 new ones, indexes 5 to 7 are checked and the count becomes 8.
                    For i = numBytesRead To numBytesRead + nNumberOfBytes - 1
                        If Received(i) = EOFByte Then
                            chkEOFchar = True
                            Exit For
                        End If
                    Next i

                    numBytesRead += nNumberOfBytes


                    If chkEOFchar = True Then
                        ' then valid char(s) was read
                        vReceived = New Byte((numBytesRead - 1)) {}
                        Array.Clear(vReceived, 0, (vReceived.Length))
                        Array.Copy(Received, vReceived, numBytesRead)

                        mRxBuffer = vReceived
                        loopFlag = 1
                    ElseIf numBytesRead >= 800 Then
                        Throw New IO.IOException("End of frame not found within 800 bytes.")
                    Else
                        ' end of frame not found
                    End If


                Else
                    ' timeout

                End If
            End While

            Return True

        Catch err As Exception
            mErrMessage = err.Message
            Return False
        End Try
    End Function

    Public Function GetByteData() As Byte() Implements bcChannel.GetByteData
        ' Returns the stored array itself, so the caller sees the same bytes that the channel
        ' holds.
        Return mRxBuffer
    End Function

    Public Function GetString() As String Implements bcChannel.GetString
        Return mStrOut
    End Function

    Public Function SendMsgCount(ByVal xByteData() As Byte) As Boolean Implements bcChannel.SendMsgCount
        Dim numBytesRead As Integer = 0

        Dim sEOFByte As Integer
        Dim loopFlag As Integer = 0

        Try
            ' Get the amount of bytes in the buffer and clear them
            If mCOMPort.BytesToRead > 0 Then
                ' Clears stale input before the command is written, as in SendMessage.
                mCOMPort.ReadExisting()
            End If

            ' send command
            mCOMPort.Write(xByteData, 0, xByteData.Length)

            ' Set EOF char
            sEOFByte = Asc(EndOfFrameChar)

            ' set size of read bufferr
            ReDim mRxBuffer(mNumCount)

            ' Read port until EOF or timeout
            Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
            While loopFlag = 0

                ' wait 50ms
                Threading.Thread.Sleep(50)

                ' read existing data
                Dim nNumberOfBytes As Integer = mCOMPort.BytesToRead
                nNumberOfBytes = mCOMPort.Read(mRxBuffer, numBytesRead, nNumberOfBytes)
                numBytesRead += nNumberOfBytes
                If nNumberOfBytes > 0 Then
                    ' The stopwatch restarts whenever data arrives, so ReadTimeout limits the
                    ' silence between chunks, not the total read time. A timeout of 0 or less
                    ' disables the limit.
                    sw = Diagnostics.Stopwatch.StartNew()
                ElseIf mCOMPort.ReadTimeout > 0 AndAlso sw.ElapsedMilliseconds > mCOMPort.ReadTimeout Then
                    Throw New TimeoutException()
                End If

                ' stop when you reach specified number of chars to read
                If numBytesRead = mNumCount Then loopFlag = 1

            End While

            Return True
        Catch err As Exception
            mErrMessage = err.Message
            Return False
        End Try
    End Function

	''' <summary>
	''' Collects a reply without sending anything, so it also picks up input left in the port from
	''' before.
	''' </summary>
	Public Function ReadMessage() As Boolean Implements bcChannel.ReadMessage
		Dim numBytesRead As Integer = 0
		Dim Data(799) As Byte
		Dim nTimeout As Integer
		Dim nNumberOfBytes As Integer
		Dim loopFlag As Integer = 0
		' The terminator here is fixed at 13 (carriage return), whatever EndOfFrameChar holds.
		Dim EOFChar As Integer = 13

		nTimeout = mCOMPort.ReadTimeout

		' Read port until EOF or timeout
		Try
			While loopFlag = 0
				Threading.Thread.Sleep(50)

				nNumberOfBytes = 800 - numBytesRead
				nNumberOfBytes = mCOMPort.Read(Data, numBytesRead, nNumberOfBytes)
				If (nNumberOfBytes > 0) Then
					mCOMPort.ReadTimeout = nTimeout

					Dim chkEOFchar As Boolean = False
					' Same per-chunk scan as in SendMessage: the reply ends at the chunk that
					' holds a carriage return, and it fails after 800 bytes without one.
					For i = numBytesRead To numBytesRead + nNumberOfBytes - 1
						If Data(i) = EOFChar Then
							chkEOFchar = True
							Exit For
						End If
					Next i

					numBytesRead += nNumberOfBytes

					If chkEOFchar = True Then

						vReceived = New Byte((numBytesRead - 1)) {}
						Array.Clear(vReceived, 0, (vReceived.Length))
						Array.Copy(Data, vReceived, numBytesRead)

						mRxBuffer = vReceived
						loopFlag = 1
					ElseIf numBytesRead >= 800 Then
						Throw New IO.IOException("End of frame not found within 800 bytes.")
					Else
						' end of frame not found
					End If

				End If
			End While

			' return what found
			Return True
		Catch err As Exception
			mErrMessage = err.Message
			Return False
		End Try
	End Function

    Public Function SendString(ByVal vData As String, ByVal eof As String) As Boolean Implements bcChannel.SendString

        Dim loopFlag As Integer = 0
        Dim rcvData As String = ""
        Dim rcvTotal As String = ""
        Dim endflag As Boolean

        Dim Received(799) As Byte

        Try
            ' read the buffer if has dirty data
            If mCOMPort.BytesToRead > 0 Then mCOMPort.ReadExisting()

            ' send command
            Dim transBytes() As Byte
            ' ASCII encoding turns any non-ASCII character into '?' before sending.
            transBytes = System.Text.Encoding.ASCII.GetBytes(vData)
            mCOMPort.Write(transBytes, 0, transBytes.Length)

            ' Get time out
            Dim nTimeout = mCOMPort.ReadTimeout
            Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
            ' Read port until EOF or timeout
            While loopFlag = 0
                ' wait for 50ms
                Threading.Thread.Sleep(50)

                ' read data
                rcvData = mCOMPort.ReadExisting()

                ' if Non-null means some data were read; have we reached end of our frame?
                If (rcvData <> "") Then

                    mCOMPort.ReadTimeout = nTimeout
                    ' Restarting the stopwatch on each chunk measures the timeout from the last
                    ' data received.
                    sw = Diagnostics.Stopwatch.StartNew()
                    rcvTotal = rcvTotal & rcvData
                    endflag = False


                    ' The search covers the whole collected text, so a terminator split across two
                    ' chunks is still found. mStrOut keeps everything received, including the
                    ' terminator and any text after it. An empty eof matches at once after the
                    ' first chunk.
                    If (rcvTotal.Contains(eof) = True) Then endflag = True

                    ' end of frame found
                    If (endflag = True) Then
                        mStrOut = rcvTotal
                        loopFlag = 1
                    Else
                        ' end of frame not found
                    End If

                Else
                    ' timeout
                    If nTimeout > 0 AndAlso sw.ElapsedMilliseconds > nTimeout Then Throw New TimeoutException()
                End If
            End While

            Return True

        Catch err As Exception
            mErrMessage = err.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works like SendString without clearing input or sending, and it returns once vEOFValue
    ''' appears in the collected text.
    ''' </summary>
    Public Function ReadString(ByVal vEOFValue As String) As Boolean Implements bcChannel.ReadString

        Dim loopFlag As Integer = 0
        Dim nTimeout = mCOMPort.ReadTimeout
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Dim rcvData As String = ""
        Dim rcvTotal As String = ""
        Dim endflag As Boolean

        Try
            While loopFlag = 0
                ' wait for 50ms
                Threading.Thread.Sleep(50)
                ' read data
                rcvData = mCOMPort.ReadExisting()
                ' if Non-null means some data were read; have we reached end of our frame?
                If (rcvData <> "") Then
                    mCOMPort.ReadTimeout = nTimeout
                    sw = Diagnostics.Stopwatch.StartNew()
                    rcvTotal = rcvTotal & rcvData
                    endflag = False
                    If (rcvTotal.Contains(vEOFValue) = True) Then endflag = True
                    ' end of frame found
                    If (endflag = True) Then
                        mStrOut = rcvTotal
                        loopFlag = 1
                    Else
                        ' end of frame not found
                    End If
                Else
                    ' timeout
                    If nTimeout > 0 AndAlso sw.ElapsedMilliseconds > nTimeout Then Throw New TimeoutException()
                End If
            End While

            Return True

        Catch err As Exception
            mErrMessage = err.Message
            Return False
        End Try
    End Function

    Public Function Name() As String Implements bcChannel.Name
        ' Returns the port name set on COMPort.
        Return mCOMPort.PortName
    End Function

    Public Sub DataReceviedHandler(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)


    End Sub

    Public Sub ClearRevBuffer() Implements bcChannel.ClearRevBuffer
        ' To Clear Received Data
        If mCOMPort Is Nothing Then
        Else
            If mCOMPort.IsOpen = True AndAlso mCOMPort.BytesToRead > 0 Then
                mCOMPort.ReadExisting()
            End If
        End If

        mRxBuffer = Nothing
        mStrOut = ""

    End Sub

End Class
