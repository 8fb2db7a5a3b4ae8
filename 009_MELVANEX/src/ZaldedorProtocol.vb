''' <summary>
''' Builds and parses the ASCII frames of a register read/write protocol. EncodeRREG and EncodeWREG
''' record the request in public fields (function, station, address, length and data) and return the
''' frame bytes. Decode then parses the device's reply. For a register read it checks the reply
''' against those stored fields, so each reply must be decoded on the same instance after its
''' request. Failures return False or Nothing and leave the reason in mErrMessage from cNStepBase.
''' </summary>
Public Class ZaldedorProtocol
    Inherits cNStepBase
    Private mStartFrameChar As String = "#"    '下傳單元起始符號
    Private mEndOfFrameChar As String = vbCr   '下傳單元結束符號

    '----------------------------------------------------
    '下傳資料
    '----------------------------------------------------
    Public ProtocolFunction As enZaldedorProtocolFunction
    Public StationNo As Byte = 0     '要上傳或下傳之站號(HEX)
    Public StartAddr As UShort = 0   '開始位置
    Public ByteLength As UShort = 0  '資料的字元長度
    Public ResponseResult As String = ""  '回應結果 只允許為 OK 或 ER，OK表示回應成功，ER表示回應失敗
    Public MessageData As String '下傳或回應的數值資料部份
    Public ReadOnly Property EndOfFrameChar() As String
        Get
            Return mEndOfFrameChar
        End Get
    End Property

    ''' <summary>
    ''' The frame is "#", the station as two hex digits, the literal RREG, the address and byte
    ''' count as four hex digits each, then CR. Station 1, address &amp;H10 and length 4 give
    ''' "#01RREG00100004" plus CR, and no checksum is sent.
    ''' </summary>
    Public Function EncodeRREG(ByVal xStationNo As Byte, _
                               ByVal xStartAddr As UShort, _
                               ByVal xByteLength As UShort) As Byte()
        ProtocolFunction = enZaldedorProtocolFunction.RREG
        ResponseResult = ""
        StationNo = xStationNo
        StartAddr = xStartAddr
        ByteLength = xByteLength
        MessageData = Nothing

        Dim vStr As String = mStartFrameChar & StationNo.ToString("X2") & _
        enZaldedorProtocolFunction.RREG.ToString & StartAddr.ToString("X4") & _
        ByteLength.ToString("X4") & mEndOfFrameChar
        Return System.Text.Encoding.ASCII.GetBytes(vStr)
    End Function

    Public Function EncodeWREG(ByVal xStationNo As Byte, _
                               ByVal xStartAddr As UShort, _
                               ByVal xData As String) As Byte()
        ProtocolFunction = enZaldedorProtocolFunction.WREG
        ResponseResult = ""
        StationNo = xStationNo
        StartAddr = xStartAddr
        ' The division yields a Double and CUShort rounds it, so an odd length such as 3 gives 2.
        ' The Mod 2 test below is what rejects odd input, and empty data gives 0 and is rejected
        ' too. The fields are set before this check, so they keep the rejected values.
        ByteLength = CUShort(xData.Length / 2)
        MessageData = xData
        If ByteLength <= 0 OrElse xData.Length Mod 2 <> 0 Then
            mErrMessage = "RegData is not valided."
            Return Nothing
        End If

        Dim vStr As New System.Text.StringBuilder
        vStr.Append(mStartFrameChar & StationNo.ToString("X2") & _
            enZaldedorProtocolFunction.WREG.ToString & StartAddr.ToString("X4") & _
            ByteLength.ToString("X4"))

        '計算checksum = start (reg + length + data)
        Dim vCheckSum As Integer = 0
        ' The order of bytes from GetBytes does not matter for a sum, and the station number is
        ' not part of it.
        For Each vb As Byte In BitConverter.GetBytes(StartAddr)
            vCheckSum = (vCheckSum + vb) Mod 256
        Next
        For Each vb As Byte In BitConverter.GetBytes(ByteLength)
            vCheckSum = (vCheckSum + vb) Mod 256
        Next

        '加上資料部份
        vStr.Append(xData)
        For I As Integer = 0 To xData.Length - 1 Step 2
            vCheckSum += Val("&H" & xData.Substring(I, 2))
            vCheckSum = vCheckSum Mod 256
        Next
        '20091110 修正 checksum 的計算方式 
        vCheckSum = 256 - vCheckSum
        ' This is the two's complement of the byte sum, so address, length, data and checksum add
        ' to 0 mod 256, which is the test DecodeReRREG applies. Example: address &H10 with data
        ' "0102" gives a sum of 16+2+1+2 = 21 and a checksum of 235, sent as "EB"; a sum of 0
        ' gives 256 Mod 256 = 0.
        vCheckSum = vCheckSum Mod 256

        '加上checksum及結尾字元
        vStr.Append(vCheckSum.ToString("X2") & mEndOfFrameChar)

        Return System.Text.Encoding.ASCII.GetBytes(vStr.ToString)
    End Function

    ''' <summary>
    ''' The reply is trimmed before the prefix tests. For "ERR=n", n is mapped to a message, and
    ''' unknown numbers get a generic one.
    ''' </summary>
    Public Function Decode(ByVal xReceivedByte() As Byte) As Boolean
        Try
            Dim vStr As String = System.Text.Encoding.ASCII.GetString(xReceivedByte)
            vStr = vStr.Trim
            If vStr.StartsWith("ERR=") Then
                Dim vErrNo As Double = Val(vStr.Substring(4))
                If vErrNo = 1 Then
                    mErrMessage = "Illegal Function or Illigal Command"
                ElseIf vErrNo = 2 Then
                    mErrMessage = "Invalid Address"
                ElseIf vErrNo = 3 Then
                    mErrMessage = "Invalid Parameter"
                ElseIf vErrNo = 4 Then
                    mErrMessage = "Invalid Data Length"
                ElseIf vErrNo = 5 Then
                    mErrMessage = "Invalid Checksum"
                ElseIf vErrNo = 6 Then
                    mErrMessage = "Data Frames or Data Sequence Error"
                ElseIf vErrNo = 7 Then
                    mErrMessage = "Not Logged in or Login Timeout"
                ElseIf vErrNo = 8 Then
                    mErrMessage = "Wrong Password"
                Else
                    mErrMessage = "Unknown error number"
                End If
                Return False
            ElseIf vStr.StartsWith("SVCR>OK") _
                   Or vStr.StartsWith("REG>OK") Then

                ' These plain acknowledgements are tested before the bare "REG>" branch, so
                ' "REG>OK" is not parsed as register data.
                Return True
            ElseIf vStr.StartsWith("REG>") Then
                '表示回覆REG 的值，要作進一步的分析
                Return DecodeReRREG(xReceivedByte)
            Else
                mErrMessage = "Can't specified protocol function."
                Return False
            End If
        Catch ex As Exception
            ' Any exception, such as a malformed hex pair in a data reply, becomes False with its
            ' message.
            mErrMessage = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Works on the untrimmed bytes and requires the last request on this instance to be RREG.
    ''' </summary>
    Private Function DecodeReRREG(ByVal xReceivedByte() As Byte) As Boolean

        Dim vStartIndex As Integer = 0
        Dim vChecksum As Integer = 0

        If ProtocolFunction <> enZaldedorProtocolFunction.RREG Then
            mErrMessage = "Response function <> Request function"
            Return False
        End If

        Dim vStr As String = System.Text.Encoding.ASCII.GetString( _
            xReceivedByte, 0, xReceivedByte.Length)

        vStartIndex = vStr.IndexOf(">")
        If vStartIndex < 0 Then
            mErrMessage = "Response error"
            Return False
        End If
        ' Takes everything after ">" except the last three characters, which the code treats as
        ' two checksum digits and a one-character terminator. The result is then padded with "0"
        ' or cut to ByteLength*2 digits.
        Dim vLen As Integer = vStr.Length - vStartIndex - 4
        MessageData = vStr.Substring(vStartIndex + 1, vLen)
        vLen = ByteLength * 2 - MessageData.Length
        If vLen > 0 Then
            'response value is not enough, padding "0"
            MessageData = MessageData & StrDup(vLen, "0")
        Else
            MessageData = MessageData.Substring(0, ByteLength * 2)
        End If

        '計算Checksum
        For I As Integer = vStartIndex + 1 To xReceivedByte.Length - 2 Step 2
            ' Sums every hex pair from after ">" through the checksum, and a valid reply totals 0
            ' mod 256. Example: "REG>0102FD" plus CR has ">" at index 3, and the pairs 01, 02 and
            ' FD sum to 256, so the check passes and MessageData is "0102".
            Dim vByte As Byte = CByte("&H" & _
                System.Text.Encoding.ASCII.GetString(xReceivedByte, I, 2))
            vChecksum = vChecksum + vByte
        Next
        vChecksum = vChecksum Mod 256

        ' MessageData is already filled when the checksum fails, so only the return value and
        ' ResponseResult mark the failure.
        ResponseResult = "OK"
        If vChecksum <> 0 Then
            mErrMessage = "Checksum value is not correct."
            ResponseResult = "ER"
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reads the two characters at byte offset 4 as the result and succeeds only on "OK". It
    ''' requires the last request to be WREG.
    ''' </summary>
    Private Function DecodeReWREG(ByVal xReceivedByte() As Byte) As Boolean
        If ProtocolFunction <> enZaldedorProtocolFunction.WREG Then
            mErrMessage = "Response function <> Request function"
            Return False
        End If

        ResponseResult = System.Text.Encoding.ASCII.GetString( _
            xReceivedByte, 4, 2)
        If ResponseResult <> "OK" Then
            Return False
        Else
            Return True
        End If
    End Function
End Class
