' Converts between register values and their hex-text form, where each byte is written as two hex
' digits. AscDataToValue decodes a hex string into a typed value (text, integers, float, time,
' IPv4 or MAC) chosen by a type code, and ValueToAscData does the reverse. Both use the byte
' helpers in this class. Multi-byte numbers appear in the text most significant byte first, so the
' byte order is reversed before and after each BitConverter call.
Imports System.Text
Public Class RegDataUtil
    ''' <summary>
    ''' 將記錄體的字串轉成 byte 陣列資料，例如 "11223344" 轉成 &H11,&H22,&H33,&H44
    ''' </summary>
    Public Shared Function ConvStringAsciiToByte(ByVal xAscii As String, _
                                                 ByVal xByteLength As Integer) As Byte()
        ' Each output byte comes from the hex pair at twice its index, and bytes whose pair lies
        ' past the end of the string stay 0. Once a 00 byte is read, it and every later pair
        ' become spaces (&H20), so the text ends there and Trim in AscDataToValue drops the
        ' padding. Example: "4142004300" with length 5 gives 41 42 20 20 20.
        Dim vByte(xByteLength - 1) As Byte
        Dim vIsReachEnd As Boolean = False

        For I As Integer = 0 To xByteLength - 1
            vByte(I) = 0
            Dim vSrtIndex As Integer = I * 2
            If vSrtIndex < xAscii.Length Then
                If vIsReachEnd Then
                    vByte(I) = &H20
                Else
                    ' A lone trailing hex digit makes Substring throw, so the text must have an
                    ' even length.
                    vByte(I) = CByte("&H" & xAscii.Substring(vSrtIndex, 2))
                    If vByte(I) = 0 Then
                        vByte(I) = &H20
                        vIsReachEnd = True
                    End If
                End If
            End If
        Next
        Return vByte
    End Function

    ''' <summary>
    ''' Reads the first four hex pairs as the address bytes, and missing pairs leave 0, so "C0A8"
    ''' gives 192, 168, 0, 0.
    ''' </summary>
    Public Shared Function ConvStringAsciiToIPV4(ByVal xAscii As String) As Byte()
        Dim vByte(3) As Byte
        Dim StrStartIndex As Integer

        For I As Integer = 0 To 3
            vByte(I) = 0
            StrStartIndex = I * 2
            If StrStartIndex < xAscii.Length Then
                vByte(I) = CByte("&H" & xAscii.Substring(StrStartIndex, 2))
            End If
        Next
        Return vByte
    End Function

    ''' <summary>
    ''' Same as the IPv4 reader but over six bytes, so "001122" yields 00 11 22 00 00 00.
    ''' </summary>
    Public Shared Function ConvStringAsciiToMAC(ByVal xAscii As String) As Byte()
        Dim vByte(5) As Byte
        Dim StrStartIndex As Integer

        For I As Integer = 0 To 5
            vByte(I) = 0
            StrStartIndex = I * 2
            If StrStartIndex < xAscii.Length Then
                vByte(I) = CByte("&H" & xAscii.Substring(StrStartIndex, 2))
            End If
        Next
        Return vByte
    End Function

    ''' <summary>
    ''' Plain hex-pair parse with no null handling. Bytes keep string order and short input is
    ''' zero-filled at the end, so a UINT16 read of "12" becomes 12 00 and then the value
    ''' &amp;H1200.
    ''' </summary>
    Public Shared Function ConvValueAsciiToByte(ByVal xAscii As String, _
                                                      ByVal xByteLength As Integer) As Byte()

        Dim vByte(xByteLength - 1) As Byte
        For I As Integer = 0 To xByteLength - 1
            Dim vSrtIndex As Integer
            vByte(I) = 0
            vSrtIndex = I * 2
            If vSrtIndex < xAscii.Length Then
                vByte(I) = CByte("&H" & xAscii.Substring(vSrtIndex, 2))
            End If
        Next
        Return vByte
    End Function

    ''' <summary>
    ''' Writes each byte as two uppercase hex digits in array order, the inverse of the parsers
    ''' above; an empty array gives an empty string.
    ''' </summary>
    Public Shared Function ConvByteToAscii(ByVal xByte() As Byte) As String
        Dim vAscii As String = ""
        For I As Integer = 0 To xByte.Length - 1
            vAscii &= xByte(I).ToString("X2")
        Next
        Return vAscii
    End Function

    ''' <summary>
    ''' 將 ASCII 的數值，依傳送過來的型別、長度，轉成數值
    ''' </summary>
    ''' <remarks>因為陣列的配置方式，一定會有 Y4 Y3 Y2 Y1，所以不管有沒有設定 Big Endian, Little Endian，
    ''' 都固定用 Big Endian 的轉換方式</remarks>
    Public Shared Function AscDataToValue(ByVal xDataType As String, _
                                          ByVal xByteLength As Integer, _
                                          ByVal xAsciiString As String) As Object

        Dim vByte() As Byte
        ' xDataType is matched against the esRegDataType codes, and any unmatched code returns
        ' Nothing.
        Select Case xDataType
            Case esRegDataType.CHAR_TYPE
                vByte = RegDataUtil.ConvStringAsciiToByte(xAsciiString, xByteLength)
                Return System.Text.ASCIIEncoding.ASCII.GetString(vByte).Trim
            Case esRegDataType.UINT8_TYPE
                ' Only the first two characters are used, and xByteLength is ignored.
                Return CByte("&H" & xAsciiString.Substring(0, 2))
            Case esRegDataType.UINT16_TYPE
                vByte = RegDataUtil.ConvValueAsciiToByte(xAsciiString, xByteLength)
                ' The text holds the high byte first, while BitConverter reads the low byte first
                ' on a little-endian machine, so the pair is swapped: "1234" parses to 12,34, is
                ' passed as 34,12 and returns 4660.
                Return BitConverter.ToUInt16(New Byte() {vByte(1), vByte(0)}, 0)
            Case esRegDataType.UINT32_TYPE
                vByte = RegDataUtil.ConvValueAsciiToByte(xAsciiString, xByteLength)
                ' Same reversal over four bytes, so "0000010A" returns 266.
                Return BitConverter.ToUInt32(New Byte() {vByte(3), vByte(2), vByte(1), vByte(0)}, 0)
            Case esRegDataType.INT32_Type
                vByte = RegDataUtil.ConvValueAsciiToByte(xAsciiString, xByteLength)
                Return BitConverter.ToInt32(New Byte() {vByte(3), vByte(2), vByte(1), vByte(0)}, 0)
            Case esRegDataType.FLOAT_TYPE
                vByte = RegDataUtil.ConvValueAsciiToByte(xAsciiString, xByteLength)
                ' The four bytes are the IEEE single-precision bits, most significant first, so
                ' "3F800000" returns 1.0.
                Return BitConverter.ToSingle(New Byte() {vByte(3), vByte(2), vByte(1), vByte(0)}, 0)
            Case esRegDataType.TIME_TYPE
                vByte = RegDataUtil.ConvValueAsciiToByte(xAsciiString, xByteLength)
                Try
                    ' Byte layout is seconds, minutes, hours, day, month, then the year minus 2000
                    ' at index 5. An out-of-range field, or a length under 6 that makes vByte(5)
                    ' fail, lands in the Catch and returns the fixed fallback.
                    Return New DateTime(2000 + vByte(5), vByte(4), vByte(3), vByte(2), vByte(1), vByte(0))
                Catch ex As Exception
                    Return New DateTime(2000, 1, 1)
                End Try
            Case esRegDataType.IPV4_TYPE
                vByte = RegDataUtil.ConvStringAsciiToIPV4(xAsciiString)
                Return String.Format("{0}.{1}.{2}.{3}", vByte(0), vByte(1), vByte(2), vByte(3))
            Case esRegDataType.MAC_TYPE
                vByte = RegDataUtil.ConvStringAsciiToMAC(xAsciiString)
                Return String.Format("{0:X2}-{1:X2}-{2:X2}-{3:X2}-{4:X2}-{5:X2}", vByte(0), vByte(1), vByte(2), vByte(3), vByte(4), vByte(5))
            Case Else
                Return Nothing
        End Select
    End Function

    Public Shared Function ValueToAscData(ByVal xDataType As String, _
                                          ByVal xByteLength As Integer, _
                                          ByVal xValue As Object) As String
        Dim vByte() As Byte

        Select Case xDataType
            Case esRegDataType.CHAR_TYPE
                ' Pads with NUL up to xByteLength and then cuts to it, so "AB" at length 4 becomes
                ' "41420000" and longer text is truncated.
                Dim vStr As String = CStr(xValue).PadRight(xByteLength, Chr(0))
                vStr = Left(vStr, xByteLength)
                vStr = ConvByteToAscii(ASCIIEncoding.ASCII.GetBytes(vStr))
                Return vStr
            Case esRegDataType.UINT8_TYPE
                Return CByte(xValue).ToString("X2")
            Case esRegDataType.UINT16_TYPE
                ' GetBytes puts the low byte first on little-endian hardware, so the swap puts the
                ' high byte first: 4660 gives "1234".
                vByte = BitConverter.GetBytes(CUShort(xValue))
                Return RegDataUtil.ConvByteToAscii(New Byte() {vByte(1), vByte(0)})
            Case esRegDataType.UINT32_TYPE
                vByte = BitConverter.GetBytes(CUInt(xValue))
                Return RegDataUtil.ConvByteToAscii(New Byte() {vByte(3), vByte(2), vByte(1), vByte(0)})
            Case esRegDataType.INT32_Type
                vByte = BitConverter.GetBytes(CInt(xValue))
                Return RegDataUtil.ConvByteToAscii(New Byte() {vByte(3), vByte(2), vByte(1), vByte(0)})
            Case esRegDataType.FLOAT_TYPE
                vByte = BitConverter.GetBytes(CSng(xValue))
                Return RegDataUtil.ConvByteToAscii(New Byte() {vByte(3), vByte(2), vByte(1), vByte(0)})
            Case esRegDataType.TIME_TYPE
                Dim vTime As DateTime = cDaUtil.GetDataValue(xValue, cDaUtil.DefaultDate)

                ' Emits the same seconds-to-year order that AscDataToValue reads, keeping only the
                ' last two digits of the year.
                Return RegDataUtil.ConvByteToAscii(New Byte() {vTime.Second, vTime.Minute, vTime.Hour() _
                                                       , vTime.Day, vTime.Month, CByte(Right(vTime.Year.ToString("0000"), 2))})
            Case esRegDataType.IPV4_TYPE
                Dim vStr As String = xValue
                Dim vIdx1 As Integer = vStr.IndexOf(".")
                Dim vIdx2 As Integer = vStr.IndexOf(".", vIdx1 + 1)
                Dim vIdx3 As Integer = vStr.IndexOf(".", vIdx2 + 1)
                Dim vIPV4(3) As Byte
                If vIdx1 >= 0 AndAlso vIdx2 > vIdx1 AndAlso vIdx3 > vIdx2 Then
                    vIPV4(0) = vStr.Substring(0, vIdx1)
                    vIPV4(1) = vStr.Substring(vIdx1 + 1, vIdx2 - vIdx1 - 1)
                    vIPV4(2) = vStr.Substring(vIdx2 + 1, vIdx3 - vIdx2 - 1)
                    vIPV4(3) = vStr.Substring(vIdx3 + 1)
                End If
                Return ConvByteToAscii(vIPV4)
            Case esRegDataType.MAC_TYPE
                ' Strips the dashes and uppercases, so "00-1a-2B" becomes "001A2B"; the length is
                ' not checked against xByteLength.
                Return CStr(xValue).Replace("-", "").ToUpper
            Case Else
                Return ""
        End Select
    End Function

End Class
