' Keeps one device's configuration in two linked forms: a register table of hex strings keyed by
' page name and register name, and a DataSet with one typed table per page built from a
' ModelConfig. UpdateObjectData decodes every register into the typed page rows, and UpdateRegData
' encodes them back, using the per-type hex codecs in this class. Register programs from the model
' configuration move address ranges between the device and the register table over a bcChannel
' through ZaldedorProtocol, optionally addressed to one device by its MAC. InitData must run
' first, then SetRegData, SetToDefaultConfig or ReadConfig fills the data; CurrentChannel must be
' set before any device operation. It also keeps a configuration form alive by hiding it when the
' user closes it.
Imports System.Windows.Forms
Imports System.Text

''' <summary>
''' Failures are reported by returning False with the reason in the inherited mErrMessage; only
''' InitData and the two page-wide conversions catch exceptions, so other members can still throw on
''' bad data.
''' </summary>
Public MustInherit Class HwConfigBase
    Inherits cNStepBase

    ''' <summary>
    ''' Column names of the SystemInfo page row; the identity properties below read their values
    ''' through mdrSystemInfo.
    ''' </summary>
    Public Const MODEL_NAME_STR As String = "Model_Name"
    Public Const FW_VERSION_STR As String = "FW_Version"
    Public Const HW_VERSION_STR As String = "HW_Version"
    Public Const SERIAL_NUMBER_STR As String = "Serial_Number"
    Public Const MAC_ADDRESS_STR As String = "MAC_Address"
    Public Const CHECK_SUM_STR As String = "Check_Sum"
    Public Const MODULE_NAME_STR As String = "Module_Name"
    Public Const IP_ADDRESS_STR As String = "IPAddress"


    Private Const mErr_ChannelIsNothing As String = "Communication Channel does not set."
    Private mGarveFen As bpGarveFen
    Private mModelConfig As ModelConfig
    ''' <summary>
    ''' One row per (page name, register name) holding that register's bytes as a hex string in
    ''' Reg_Value; the Find calls here rely on that two-part primary key in this order.
    ''' </summary>
    Private mdtRegData As DataTable
    ''' <summary>
    ''' Builds RREG/WREG frames and decodes replies, exposing MessageData and ErrMessage after each
    ''' Decode.
    ''' </summary>
    Private mProtocol As New ZaldedorProtocol
    Private mChannel As bcChannel
    Private mFileName As String
    Private mConfigID As Integer

    ''' <summary>
    ''' Typed view of the registers, one DataTable per page, created by the model configuration in
    ''' InitData.
    ''' </summary>
    Private mds As DataSet
    ''' <summary>
    ''' Cached first row of the SystemInfo table; because decoding writes into this same row, the
    ''' identity properties show the values from the latest UpdateObjectData.
    ''' </summary>
    Private mdrSystemInfo As DataRow

    ''' <summary>
    ''' Assigned by derived classes; WithEvents lets MyConfigForm_FormClosing intercept its closing.
    ''' </summary>
    Protected WithEvents MyConfigForm As Form
    ''' <summary>
    ''' True only while Close is closing the form, so the FormClosing handler lets that close go
    ''' through instead of hiding.
    ''' </summary>
    Private mClosingForm As Boolean

    Protected Event OnLoaded()
    Protected Event OnUnload()
    Public Event AfterSetRegisterData()
    Public Event ProgressRegProg(percent As Integer)

    ''' <summary>
    ''' Friend raisers let other code in the assembly fire the protected events that only derived
    ''' classes can handle.
    ''' </summary>
    Friend Sub RaiseEvent_OnLoaded()
        RaiseEvent OnLoaded()
    End Sub

    Friend Sub RaiseEvent_OnUnload()
        RaiseEvent OnUnload()
    End Sub

    ''' <summary>
    ''' Station number placed in every command frame; it is narrowed with CByte, so a value above
    ''' 255 throws when a frame is built.
    ''' </summary>
    Public Property StationNo As UInt16

    Public ReadOnly Property GarveFen As bpGarveFen
        Get
            Return mGarveFen
        End Get
    End Property

    Public ReadOnly Property MyModelConfig As ModelConfig
        Get
            Return mModelConfig
        End Get
    End Property


    ''' <summary>
    ''' Requires a derived class to have assigned MyConfigForm; a form the user closed was only
    ''' hidden, so it reappears with its state intact.
    ''' </summary>
    Public Function ShowConfigForm() As Boolean
        MyConfigForm.Show()
        MyConfigForm.Activate()
        Return True
    End Function


    Public ReadOnly Property FileName As String
        Get
            Return mFileName
        End Get
    End Property

    Friend Sub SetFileName(xFileName As String)
        mFileName = xFileName
    End Sub

    Public ReadOnly Property ConfigID As Integer
        Get
            Return mConfigID
        End Get
    End Property

    Friend Sub SetConfigID(xConfigID As Integer)
        mConfigID = xConfigID
    End Sub

    Public ReadOnly Property RegData As DataTable
        Get
            Return mdtRegData
        End Get
    End Property

    ''' <summary>
    ''' Replaces the register table and at once decodes every page into the typed tables;
    ''' AfterSetRegisterData is raised only when decoding succeeds, and on failure the new table
    ''' stays in place while page tables may be partly updated.
    ''' </summary>
    Public Function SetRegData(xdtRegData As DataTable) As Boolean
        mdtRegData = xdtRegData

        If UpdateObjectData() = False Then Return False

        RaiseEvent AfterSetRegisterData()
        Return True
    End Function

    Public Property CurrentChannel As bcChannel
        Get
            Return mChannel
        End Get
        Set(value As bcChannel)
            mChannel = value
        End Set
    End Property

    Public ReadOnly Property Model_ID As String
        Get
            ' Joins model name and firmware version with a dash, for example "ABC" and "1.2" give
            ' "ABC-1.2".
            Return mdrSystemInfo(MODEL_NAME_STR).ToString & "-" & mdrSystemInfo(FW_VERSION_STR).ToString
        End Get
    End Property

    Public ReadOnly Property Model_Name As String
        Get
            Return mdrSystemInfo(MODEL_NAME_STR).ToString
        End Get
    End Property

    Public ReadOnly Property FW_Version As String
        Get
            Return mdrSystemInfo(FW_VERSION_STR).ToString
        End Get
    End Property

    Public ReadOnly Property HW_Version As String
        Get
            Return mdrSystemInfo(HW_VERSION_STR).ToString
        End Get
    End Property

    Public ReadOnly Property Serial_Number As String
        Get
            Return mdrSystemInfo(SERIAL_NUMBER_STR).ToString
        End Get
    End Property

    Public ReadOnly Property Module_name As String
        Get
            Return mdrSystemInfo(MODULE_NAME_STR).ToString
        End Get
    End Property


    Public ReadOnly Property Mac_Address As String
        Get
            Return mdrSystemInfo(MAC_ADDRESS_STR).ToString
        End Get
    End Property

    Public ReadOnly Property DS As DataSet
        Get
            Return mds
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing instead of throwing when the page has no table.
    ''' </summary>
    Public Function GetPageDT(xPageName As String) As DataTable
        If mds.Tables.Contains(xPageName) = False Then Return Nothing

        Return mds.Tables(xPageName)
    End Function


    '----------------------------------------------------------------------------------------
    '                       Public functions
    '----------------------------------------------------------------------------------------
    Protected Function GetRegDataRow(xPageName As String, xRegname As String) As DataRow
        Dim ldr As DataRow

        ' Key order is page name then register name, matching the register table's primary key.
        ldr = mdtRegData.Rows.Find(New Object() {xPageName, xRegname})
        ' Callers that get Nothing back return False and leave this text as the reason.
        If ldr Is Nothing Then mErrMessage = "Reg data is not found."

        Return ldr
    End Function


    ''' <summary>
    ''' Must run before any conversion or identity property; a missing or empty SystemInfo table
    ''' throws here, and its message is kept with False returned.
    ''' </summary>
    Friend Function InitData(xGarveFen As bpGarveFen, xModelConfig As ModelConfig) As Boolean
        Try
            mGarveFen = xGarveFen
            mModelConfig = xModelConfig
            mds = mModelConfig.CreatePageDataset()
            mdrSystemInfo = GetPageDT("SystemInfo").Rows(0)

            Return True
        Catch ex As Exception
            mErrMessage = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Byte i comes from characters 2i and 2i+1, bytes past the end of the string stay 0, and the
    ''' first 00 byte and every later byte inside the string become 32 (space). Example: "41420043"
    ''' at length 4 gives 41 42 20 20, which CHAR_TYPE decoding trims to "AB".
    ''' </summary>
    Public Shared Function ConvStringAsciiToByte(xAscii As String, xByteLength As Integer) As Byte()
        Dim lv() As Byte
        Dim lbAddBlank As Boolean
        Dim ln As Integer

        ReDim lv(xByteLength - 1)
        lbAddBlank = False

        For i = 0 To xByteLength - 1
            lv(i) = 0
            ln = i * 2
            If ln < xAscii.Length Then
                If lbAddBlank Then
                    lv(i) = 32
                Else
                    lv(i) = CByte("&H" & xAscii.Substring(ln, 2).Trim)
                    ' A 00 byte ends the text, so everything after it inside the string turns into
                    ' spaces that Trim later removes.
                    If lv(i) = 0 Then
                        lv(i) = 32
                        lbAddBlank = True
                    End If
                End If
            End If
        Next

        Return lv
    End Function

    ''' <summary>
    ''' Missing pairs leave zero bytes, e.g. "001A2B" gives 00 1A 2B 00 00 00.
    ''' </summary>
    Public Shared Function ConvStringAsciiToMAC(xAscii As String) As Byte()
        'Mac address is always 6 bytes
        Dim lv(5) As Byte
        Dim ln As Integer

        For i = 0 To 5
            lv(i) = 0
            ln = i * 2
            If ln < xAscii.Length Then
                lv(i) = CByte("&H" & xAscii.Substring(ln, 2).Trim())
            End If
        Next

        Return lv
    End Function

    ''' <summary>
    ''' Same pairing for four bytes: "C0A80001" gives 192, 168, 0, 1.
    ''' </summary>
    Public Shared Function ConvStringAsciiToIPV4(xAscii As String) As Byte()
        'IPV4 is always 4 bytes
        Dim lv(3) As Byte
        Dim ln As Integer

        For i = 0 To 3
            lv(i) = 0
            ln = i * 2
            If ln < xAscii.Length Then
                lv(i) = CByte("&H" & xAscii.Substring(ln, 2).Trim())
            End If
        Next

        Return lv
    End Function

    ''' <summary>
    ''' Plain hex-to-bytes in string order without trimming or space substitution; a short string
    ''' leaves the trailing bytes zero, e.g. "3412" at length 4 gives 34 12 00 00.
    ''' </summary>
    Public Shared Function ConvValueAsciiToByte(xAscii As String, xByteLength As Integer) As Byte()
        Dim lv() As Byte
        Dim ln As Integer

        ReDim lv(xByteLength - 1)

        For i = 0 To xByteLength - 1
            lv(i) = 0
            ln = i * 2
            If ln < xAscii.Length Then
                lv(i) = CByte("&H" & xAscii.Substring(ln, 2))
            End If
        Next

        Return lv
    End Function


    ''' <summary>
    ''' Each byte becomes two uppercase hex digits, e.g. {&amp;H0A, &amp;HFF} gives "0AFF"; an empty
    ''' array gives an empty string.
    ''' </summary>
    Public Shared Function ConvByteToAscii(xByte As Byte()) As String
        Dim lstr As String

        lstr = ""
        For i = 0 To xByte.Length - 1
            lstr &= xByte(i).ToString("X2")
        Next

        Return lstr
    End Function


    ''' <summary>
    ''' Turns one register's hex string into a typed value chosen by xDataType; numeric types read
    ''' bytes in BitConverter's order (little-endian on usual .NET platforms), so "3412" as UINT16
    ''' is &amp;H1234 = 4660. Unknown types give Nothing.
    ''' </summary>
    Private Function AscDataToValue(xDataType As String, xByteLength As Integer, xAsciiString As String) As Object
        Dim lv() As Byte

        Select Case xDataType
            Case esRegDataType.CHAR_TYPE
                lv = ConvStringAsciiToByte(xAsciiString, xByteLength)
                Return System.Text.Encoding.ASCII.GetString(lv).Trim
            Case esRegDataType.UINT8_TYPE
                ' UINT8 reads only the first hex pair, whatever xByteLength says.
                Return CByte("&H" & xAsciiString.Substring(0, 2))
            Case esRegDataType.UINT16_TYPE
                lv = ConvValueAsciiToByte(xAsciiString, xByteLength)
                Return BitConverter.ToUInt16(New Byte() {lv(0), lv(1)}, 0)
            Case esRegDataType.UINT32_TYPE
                lv = ConvValueAsciiToByte(xAsciiString, xByteLength)
                Return BitConverter.ToUInt32(New Byte() {lv(0), lv(1), lv(2), lv(3)}, 0)
            Case esRegDataType.INT32_Type
                lv = ConvValueAsciiToByte(xAsciiString, xByteLength)
                Return BitConverter.ToInt32(New Byte() {lv(0), lv(1), lv(2), lv(3)}, 0)
            Case esRegDataType.FLOAT_TYPE
                lv = ConvValueAsciiToByte(xAsciiString, xByteLength)
                Return BitConverter.ToSingle(New Byte() {lv(0), lv(1), lv(2), lv(3)}, 0)
            Case esRegDataType.TIME_TYPE
                Dim ldt As DateTime
                lv = ConvValueAsciiToByte(xAsciiString, xByteLength)
                Try
                    ' Bytes are second, minute, hour, day, month and year after 2000:
                    ' "1E0F0A190C18" is 2024-12-25 10:15:30. An impossible date such as month 0
                    ' falls back to 2000-01-01.
                    ldt = New DateTime(2000 + lv(5), lv(4), lv(3), lv(2), lv(1), lv(0))
                Catch ex As Exception
                    ldt = New DateTime(2000, 1, 1)
                End Try
                Return ldt
            Case esRegDataType.IPV4_TYPE
                lv = ConvStringAsciiToIPV4(xAsciiString)
                Return String.Format("{0}.{1}.{2}.{3}", lv(0), lv(1), lv(2), lv(3))
            Case esRegDataType.MAC_TYPE
                lv = ConvStringAsciiToMAC(xAsciiString)
                ' Uppercase hex pairs joined by dashes, e.g. "001A2B3C4D5E" gives
                ' "00-1A-2B-3C-4D-5E".
                Return String.Format("{0:X2}-{1:X2}-{2:X2}-{3:X2}-{4:X2}-{5:X2}", lv(0), lv(1), lv(2), lv(3), lv(4), lv(5))
            Case Else
                Return Nothing
        End Select
    End Function


    ''' <summary>
    ''' Inverse of AscDataToValue, producing the hex string stored in the register table; unknown
    ''' types give an empty string.
    ''' </summary>
    Private Function ValueToAscData(xDataType As String, xByteLength As Integer, xValue As Object) As String
        Dim lv() As Byte

        Select Case xDataType
            Case esRegDataType.CHAR_TYPE
                Dim lstr As String
                ' Text is padded with NUL characters and cut to xByteLength, so "AB" at length 4
                ' becomes "41420000", which decodes back to "AB".
                lstr = Left(DirectCast(xValue, String).PadRight(xByteLength, Chr(0)), xByteLength)
                lstr = ConvByteToAscii(System.Text.Encoding.ASCII.GetBytes(lstr))
                Return lstr
            Case esRegDataType.UINT8_TYPE
                Return CByte(xValue).ToString("X2")
            Case esRegDataType.UINT16_TYPE
                ' Same byte order as decoding, so 4660 becomes "3412".
                lv = BitConverter.GetBytes(CUShort(xValue))
                Return ConvByteToAscii(New Byte() {lv(0), lv(1)})
            Case esRegDataType.UINT32_TYPE
                lv = BitConverter.GetBytes(CUInt(xValue))
                Return ConvByteToAscii(New Byte() {lv(0), lv(1), lv(2), lv(3)})
            Case esRegDataType.INT32_Type
                lv = BitConverter.GetBytes(CInt(xValue))
                Return ConvByteToAscii(New Byte() {lv(0), lv(1), lv(2), lv(3)})
            Case esRegDataType.FLOAT_TYPE
                lv = BitConverter.GetBytes(CSng(xValue))
                Return ConvByteToAscii(New Byte() {lv(0), lv(1), lv(2), lv(3)})
            Case esRegDataType.TIME_TYPE
                Dim ldt As DateTime = CDate(cDaUtil.GetDataValue(xValue, cDaUtil.DefaultDate))
                ' The year is stored as its last two decimal digits, so 2024 gives byte 24 (hex
                ' 18), matching the 2000 + offset used when decoding.
                Return ConvByteToAscii(New Byte() {CByte(ldt.Second), CByte(ldt.Minute), CByte(ldt.Hour), CByte(ldt.Day), CByte(ldt.Month), CByte(Right(ldt.Year.ToString("0000"), 2))})
            Case esRegDataType.IPV4_TYPE
                Dim lstr As String
                Dim p1, p2, p3 As Integer

                lstr = CStr(xValue)
                p1 = lstr.IndexOf(".")
                p2 = lstr.IndexOf(".", p1 + 1)
                p3 = lstr.IndexOf(".", p2 + 1)
                Dim lv1(3) As Byte

                ' Only a value with three dots is parsed; anything else leaves all four octets
                ' zero and encodes as "00000000". Each part must fit in a byte for CByte.
                If p1 >= 0 AndAlso p2 > p1 AndAlso p3 > p2 Then
                    lv1(0) = CByte(lstr.Substring(0, p1))
                    lv1(1) = CByte(lstr.Substring(p1 + 1, p2 - p1 - 1))
                    lv1(2) = CByte(lstr.Substring(p2 + 1, p3 - p2 - 1))
                    lv1(3) = CByte(lstr.Substring(p3 + 1))
                End If
                Return ConvByteToAscii(lv1)
            Case esRegDataType.MAC_TYPE
                ' Reverses the display form: "00-1a-2b-3c-4d-5e" becomes "001A2B3C4D5E".
                Return CStr(xValue).Replace("-", "").ToUpper()
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Without a defined type the whole hex string becomes one value in the column named after the
    ''' register; with one, each field row names a column and gives its byte offset (Reg_FromAddr)
    ''' and length within this register.
    ''' </summary>
    Protected Function RegDataToObject(xRegAddr As bcRegAddrMap, xdrsDefinedType As DataRow(), xRegData As bcRegData, xdrObj As DataRow) As Boolean
        Dim lstr, lDataStr As String

        If xdrsDefinedType Is Nothing Then
            xdrObj(xRegAddr.Reg_Name) = AscDataToValue(xRegAddr.Reg_DataType, xRegAddr.Reg_ByteLength, xRegData.Reg_Value)
            Return True
        End If

        Dim lRegAddr As New bcRegAddrMap

        lDataStr = xRegData.Reg_Value
        ' Short data is padded with '0' so every field slice stays inside the string; e.g. a
        ' 6-byte register holding "1234" becomes "123400000000".
        If lDataStr.Length < xRegAddr.Reg_ByteLength * 2 Then lDataStr = lDataStr.PadRight(xRegAddr.Reg_ByteLength * 2, "0"c)
        For Each ldr As DataRow In xdrsDefinedType
            ' One wrapper is reused by swapping its SourceRow for each field.
            lRegAddr.SourceRow = ldr
            ' Example: a UINT16 field at offset 2 takes characters 4 to 7.
            lstr = lDataStr.Substring(lRegAddr.Reg_FromAddr * 2, lRegAddr.Reg_ByteLength * 2)
            xdrObj(lRegAddr.Reg_Name) = AscDataToValue(lRegAddr.Reg_DataType, lRegAddr.Reg_ByteLength, lstr)
        Next

        Return True
    End Function

    ''' <summary>
    ''' Pages without a defined type keep all registers as columns of row 0; pages with one keep a
    ''' row per register, found by the register name as primary key.
    ''' </summary>
    Public Function RegAscDataToObject(xPageInfo As bcPageInfo, xRegAddr As bcRegAddrMap) As Boolean
        Dim lRegData As bcRegData
        Dim lRegDefs() As DataRow
        Dim lDataRow As DataRow

        '取得register data
        lRegData = New bcRegData(GetRegDataRow(xRegAddr.Page_Name, xRegAddr.Reg_Name))
        ' GetRegDataRow has already set the error message.
        If lRegData.SourceRow Is Nothing Then Return False


        '取得page table
        lRegDefs = Nothing
        If Not xPageInfo.IsDefinedType Then
            lDataRow = mds.Tables(xPageInfo.Page_Name).Rows(0)
        Else
            lRegDefs = mModelConfig.GetRegDefinedTypeName(xPageInfo.Page_TypeOf)
            lDataRow = mds.Tables(xPageInfo.Page_Name).Rows.Find(xRegAddr.Reg_Name)
        End If

        If lDataRow Is Nothing Then
            mErrMessage = "Can't find page table row of " & xRegAddr.Reg_Name
            Return False
        End If

        Return RegDataToObject(xRegAddr, lRegDefs, lRegData, lDataRow)
    End Function

    ''' <summary>
    ''' Resolves page info and the address-map row by name, copying the model configuration's error
    ''' message when either is missing.
    ''' </summary>
    Public Function RegAscDataToObject(xPageName As String, xRegName As String) As Boolean
        Dim lPageInfo As bcPageInfo
        Dim lRegAddr As bcRegAddrMap

        lPageInfo = mModelConfig.GetPageInfo(xPageName)
        If lPageInfo Is Nothing Then
            mErrMessage = mModelConfig.ErrMessage
            Return False
        End If

        lRegAddr = New bcRegAddrMap(mModelConfig.GetRegAddrMapRow(xPageName, xRegName))
        If lRegAddr.SourceRow Is Nothing Then
            mErrMessage = mModelConfig.ErrMessage
            Return False
        End If

        Return RegAscDataToObject(lPageInfo, lRegAddr)
    End Function


    ''' <summary>
    ''' Decodes every register the address map lists for the page; stops at the first register with
    ''' no data row or no matching page row, and turns any exception into False with its message.
    ''' </summary>
    Public Function RegAscDataToObject(xPageInfo As bcPageInfo) As Boolean
        Try
            '取得register address table
            Dim lAddrRows() As DataRow = mModelConfig.GetRegAddrMapRow(xPageInfo.Page_Name)
            '取得defined types
            Dim lRegDefs() As DataRow = Nothing
            If xPageInfo.IsDefinedType Then
                lRegDefs = mModelConfig.GetRegDefinedTypeName(xPageInfo.Page_TypeOf)
                ' A defined-type page whose type has no field rows is rejected.
                If lRegDefs.Length <= 0 Then
                    mErrMessage = "Defined type is not found."
                    Return False
                End If
            End If

            Dim lRegAddr As New bcRegAddrMap
            Dim lRegData As New bcRegData
            '取得page table
            Dim ldt As DataTable = mds.Tables(xPageInfo.Page_Name)
            '如果沒有defined type則只有第一筆資料有效, 所以defined type還是給第一筆資料
            Dim ldrObj As DataRow = ldt.Rows(0)

            For Each ldr As DataRow In lAddrRows
                '取得addressing info
                lRegAddr.SourceRow = ldr
                '取得ascii data
                lRegData.SourceRow = GetRegDataRow(lRegAddr.Page_Name, lRegAddr.Reg_Name)
                If lRegData.SourceRow Is Nothing Then
                    Return False
                End If

                '如果有defined type則由addressing info取ascii data存入由 reg_name 找到的object data
                If Not lRegDefs Is Nothing Then
                    ' Swaps in the row keyed by this register name, so each register of a
                    ' defined-type page fills its own row.
                    ldrObj = ldt.Rows.Find(lRegAddr.Reg_Name)
                    If ldrObj Is Nothing Then
                        mErrMessage = "Can't find page table row of " & lRegAddr.Reg_Name
                        Return False
                    End If
                End If

                If Not RegDataToObject(lRegAddr, lRegDefs, lRegData, ldrObj) Then
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            mErrMessage = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Resolves the page by name, then decodes all of its registers.
    ''' </summary>
    Public Function RegAscDataToObject(xPageName As String) As Boolean
        Dim lPageInfo As bcPageInfo

        lPageInfo = mModelConfig.GetPageInfo(xPageName)
        If lPageInfo Is Nothing Then
            mErrMessage = mModelConfig.ErrMessage
            Return False
        End If

        Return RegAscDataToObject(lPageInfo)
    End Function


    ''' <summary>
    ''' With a defined type the field hex strings are joined in the order of xdrsDefinedType rows,
    ''' so that order, not Reg_FromAddr, decides where each field lands in Reg_Value.
    ''' </summary>
    Protected Function ObjectToRegData(xRegAddr As bcRegAddrMap, xdrsDefinedType As DataRow(), xRegData As bcRegData, xdrObj As DataRow) As Boolean
        Dim lstr As String
        Dim lRegAddr As bcRegAddrMap

        If xdrsDefinedType Is Nothing Then
            xRegData.Reg_Value = ValueToAscData(xRegAddr.Reg_DataType, xRegAddr.Reg_ByteLength, xdrObj(xRegAddr.Reg_Name))
        Else
            lstr = ""
            lRegAddr = New bcRegAddrMap
            For Each ldr As DataRow In xdrsDefinedType
                lRegAddr.SourceRow = ldr
                lstr &= ValueToAscData(lRegAddr.Reg_DataType, lRegAddr.Reg_ByteLength, xdrObj(lRegAddr.Reg_Name))
            Next
            xRegData.Reg_Value = lstr
        End If

        Return True
    End Function

    ''' <summary>
    ''' Mirror of the page-wide RegAscDataToObject, filling Reg_Value of each register from the
    ''' typed page row.
    ''' </summary>
    Public Function ObjectToRegAscData(xPageInfo As bcPageInfo) As Boolean
        Try
            '取得register address table
            Dim lAddrRows() As DataRow = mModelConfig.GetRegAddrMapRow(xPageInfo.Page_Name)
            '取得defined types
            Dim lRegDefs() As DataRow = Nothing
            If xPageInfo.IsDefinedType Then
                lRegDefs = mModelConfig.GetRegDefinedTypeName(xPageInfo.Page_TypeOf)
                If lRegDefs.Length <= 0 Then
                    mErrMessage = "Defined type is not found."
                    Return False
                End If
            End If

            Dim lRegAddr As New bcRegAddrMap
            Dim lRegData As New bcRegData
            '取得page table
            Dim ldt As DataTable = mds.Tables(xPageInfo.Page_Name)
            '如果沒有defined type則只有第一筆資料有效, 所以defined type還是給第一筆資料
            Dim ldrObj As DataRow = ldt.Rows(0)

            For Each ldr As DataRow In lAddrRows
                '取得addressing info
                lRegAddr.SourceRow = ldr
                '取得ascii data
                lRegData.SourceRow = GetRegDataRow(lRegAddr.Page_Name, lRegAddr.Reg_Name)
                If lRegData.SourceRow Is Nothing Then
                    Return False
                End If

                '如果有defined type則由addressing info由object data搜尋object name存入ascii data
                If Not lRegDefs Is Nothing Then
                    ldrObj = ldt.Rows.Find(lRegAddr.Reg_Name)
                    If ldrObj Is Nothing Then
                        mErrMessage = "Can't find page table row of " & lRegAddr.Reg_Name
                        Return False
                    End If
                End If

                If Not ObjectToRegData(lRegAddr, lRegDefs, lRegData, ldrObj) Then
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            mErrMessage = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Resolves the page by name, then encodes all of its registers.
    ''' </summary>
    Public Function ObjectToRegAscData(xPageName As String) As Boolean
        Dim lPageInfo As bcPageInfo

        lPageInfo = mModelConfig.GetPageInfo(xPageName)
        If lPageInfo Is Nothing Then
            mErrMessage = mModelConfig.ErrMessage
            Return False
        End If

        Return ObjectToRegAscData(lPageInfo)
    End Function

    ''' <summary>
    ''' Encodes one register from its page row, choosing row 0 or the row keyed by the register name
    ''' as decoding does.
    ''' </summary>
    Public Function ObjectToRegAscData(xPageInfo As bcPageInfo, xRegAddr As bcRegAddrMap) As Boolean
        Dim lRegData As bcRegData
        Dim lRegDefs() As DataRow
        Dim lDataRow As DataRow

        '取得register data
        lRegData = New bcRegData(GetRegDataRow(xRegAddr.Page_Name, xRegAddr.Reg_Name))
        If lRegData.SourceRow Is Nothing Then Return False

        '取得page table
        lRegDefs = Nothing
        If Not xPageInfo.IsDefinedType Then
            lDataRow = mds.Tables(xPageInfo.Page_Name).Rows(0)
        Else
            lRegDefs = mModelConfig.GetRegDefinedTypeName(xPageInfo.Page_TypeOf)
            lDataRow = mds.Tables(xPageInfo.Page_Name).Rows.Find(xRegAddr.Reg_Name)
        End If

        If lDataRow Is Nothing Then
            mErrMessage = "Can't find page table row of " & xRegAddr.Reg_Name
            Return False
        End If

        Return ObjectToRegData(xRegAddr, lRegDefs, lRegData, lDataRow)
    End Function

    ''' <summary>
    ''' Resolves page info and address-map row by name before encoding that one register.
    ''' </summary>
    Public Function ObjectToRegAscData(xPageName As String, xRegName As String) As Boolean
        Dim lPageInfo As bcPageInfo
        Dim lRegAddr As bcRegAddrMap

        lPageInfo = mModelConfig.GetPageInfo(xPageName)
        If lPageInfo Is Nothing Then
            mErrMessage = mModelConfig.ErrMessage
            Return False
        End If

        lRegAddr = New bcRegAddrMap(mModelConfig.GetRegAddrMapRow(xPageName, xRegName))
        If lRegAddr.SourceRow Is Nothing Then
            mErrMessage = mModelConfig.ErrMessage
            Return False
        End If

        Return ObjectToRegAscData(lPageInfo, lRegAddr)
    End Function


    ''' <summary>
    ''' True while the first register row is still Added, as in a freshly created table;
    ''' SetToDefaultConfig marks rows Modified, so this is False afterwards. Needs at least one row.
    ''' </summary>
    Public ReadOnly Property IsNewFile As Boolean
        Get
            Return mdtRegData.Rows(0).RowState = DataRowState.Added
        End Get
    End Property


    ''' <summary>
    ''' Encodes pages in PageInfoDT row order and stops at the first failure; pages encoded before
    ''' that keep their new register values.
    ''' </summary>
    Public Function UpdateRegData() As Boolean
        Dim lPageInfo As New bcPageInfo

        For Each ldr As DataRow In mModelConfig.PageInfoDT.Rows
            lPageInfo.SourceRow = ldr
            If Not ObjectToRegAscData(lPageInfo) Then Return False
        Next

        Return True
    End Function

    Public Function UpdateObjectData() As Boolean
        Dim lPageInfo As New bcPageInfo
        Dim larrRows As DataRow()

        ' Pages are decoded in page_no order, unlike UpdateRegData.
        larrRows = mModelConfig.PageInfoDT.Select("", "page_no")
        For Each ldr As DataRow In larrRows
            lPageInfo.SourceRow = ldr
            If Not RegAscDataToObject(lPageInfo) Then Return False
        Next

        Return True
    End Function


    ''' <summary>
    ''' RREG rows read a register range from the device into the register table and WREG rows send a
    ''' value to it; other command names only advance the progress count. Returns False at the first
    ''' send or decode failure, leaving earlier steps applied.
    ''' </summary>
    Public Function DoRegProg(xProgName As String, Optional mac As String = "") As Boolean
        Dim lProgRows As DataRow()
        Dim lProg As New bcRegProg
        Dim lResult As Boolean
        Dim lCmdData() As Byte

        lProgRows = mModelConfig.GetRegProg(xProgName)
        If lProgRows.Length <= 0 Then
            mErrMessage = "Register program not found."
            Return False
        End If

        ' The inherited progress reporter is sized to the number of program steps.
        mPg.Title = xProgName
        mPg.SetTotalValue(lProgRows.Length)


        lResult = True
        Dim lCount As Integer
        lCount = 0

        '如果有指定多台設備的mac address時
        If mac <> "" Then
            ' Strips the first five dashes, so "00-1A-2B-3C-4D-5E" becomes the 12-character
            ' "001A2B3C4D5E"; the argument needs at least five dashes or Remove throws.
            mac = mac.Remove(mac.IndexOf("-"), 1)
            mac = mac.Remove(mac.IndexOf("-"), 1)
            mac = mac.Remove(mac.IndexOf("-"), 1)
            mac = mac.Remove(mac.IndexOf("-"), 1)
            mac = mac.Remove(mac.IndexOf("-"), 1)
        End If

        Dim lpercent As Integer = 0
        For Each ldr As DataRow In lProgRows
            lProg.SourceRow = ldr
            lCount += 1
            mPg.RaiseProgressChange(lCount, lProg.Remark)

            Select Case lProg.CmdName
                Case "RREG"
                    '如果有指定多台設備的mac address時
                    If mac <> "" Then
                        Dim lCmd() As Byte
                        Dim lMacStr As String
                        ' The MAC between asterisks is 14 characters for a 12-digit MAC, so the
                        ' buffer's upper bound 13 + command length holds prefix plus command
                        ' exactly.
                        lMacStr = "*" & mac & "*"
                        lCmd = mProtocol.EncodeRREG(CByte(Me.StationNo), CUShort(lProg.StartAddr), CUShort(lProg.ByteLength))
                        ReDim lCmdData(13 + lCmd.Length)
                        Encoding.ASCII.GetBytes(lMacStr, 0, lMacStr.Length, lCmdData, 0)
                        Array.ConstrainedCopy(lCmd, 0, lCmdData, lMacStr.Length, lCmd.Length)
                    Else
                        lCmdData = mProtocol.EncodeRREG(CByte(Me.StationNo), CUShort(lProg.StartAddr), CUShort(lProg.ByteLength))
                    End If

                    ' Percent of steps reached, rounded by CInt: step 3 of 8 gives 37.5, reported
                    ' as 38.
                    lpercent = CInt(lCount * 100 / lProgRows.Length)
                    RaiseEvent ProgressRegProg(lpercent)

                    ' Up to three send attempts (i = 2, 1, 0); only after the third failure is the
                    ' channel's error kept and the run ended.
                    For i = 2 To 0 Step -1
                        If mChannel.SendMessage(lCmdData) Then
                            Exit For
                        End If
                        If i = 0 Then
                            mErrMessage = lProg.Remark & ": " & mChannel.ErrMessage
                            lResult = False
                            GoTo L_MainExit
                        End If
                    Next

                    ' The reply is read back from the channel and decoded; its message data is
                    ' then stored from the program's start address onward.
                    If Not mProtocol.Decode(mChannel.GetByteData()) Then
                        mErrMessage = lProg.Remark & ": " & mProtocol.ErrMessage
                        lResult = False
                        Exit For
                    End If

                    SetRegAscData(lProg.StartAddr, mProtocol.MessageData)

                Case "WREG"
                    Dim lv As String
                    lv = lProg.WriteValue
                    ' An empty or "0" write value means the current encoded register contents of
                    ' that address range are sent instead.
                    If lv = "" OrElse lv = "0" Then
                        lv = GetRegAscData(lProg.StartAddr, lProg.ByteLength)
                    End If

                    '如果有指定多台設備的mac address時
                    If mac <> "" Then
                        Dim lCmd() As Byte
                        Dim lMacStr As String
                        lMacStr = "*" & mac & "*"
                        lCmd = mProtocol.EncodeWREG(CByte(Me.StationNo), CUShort(lProg.StartAddr), lv)
                        ReDim lCmdData(13 + lCmd.Length)
                        Encoding.ASCII.GetBytes(lMacStr, 0, lMacStr.Length, lCmdData, 0)
                        Array.ConstrainedCopy(lCmd, 0, lCmdData, lMacStr.Length, lCmd.Length)
                    Else
                        lCmdData = mProtocol.EncodeWREG(CByte(Me.StationNo), CUShort(lProg.StartAddr), lv)
                    End If

                    lpercent = CInt(lCount * 100 / lProgRows.Length)
                    RaiseEvent ProgressRegProg(lpercent)

                    ' Writes get a single send attempt, unlike reads.
                    If Not mChannel.SendMessage(lCmdData) Then
                        mErrMessage = lProg.Remark & ": " & mChannel.ErrMessage
                        lResult = False
                        Exit For
                    End If

                    If Not mProtocol.Decode(mChannel.GetByteData()) Then
                        mErrMessage = lProg.Remark & ": " & mProtocol.ErrMessage
                        lResult = False
                        Exit For
                    End If
            End Select
        Next
L_MainExit:

        Return lResult
    End Function

    ''' <summary>
    ''' Concatenates the stored hex values of the registers the model configuration returns for
    ''' these two arguments, in returned order; registers without a data row add nothing, so the
    ''' result can be shorter than expected.
    ''' </summary>
    Public Function GetRegAscData(xStartAddr As Integer, xByteLength As Integer) As String
        Dim larr As DataRow()
        Dim lstr As String
        Dim lRegAddr As New bcRegAddrMap
        Dim lRegData As New bcRegData

        larr = mModelConfig.GetRegAddrMapRow(xStartAddr, xByteLength)

        lstr = ""
        For Each ldr As DataRow In larr
            lRegAddr.SourceRow = ldr
            lRegData.SourceRow = mdtRegData.Rows.Find(New Object() {lRegAddr.Page_Name, lRegAddr.Reg_Name})
            If Not lRegData.SourceRow Is Nothing Then
                lstr &= lRegData.Reg_Value
            End If
        Next

        Return lstr
    End Function

    ''' <summary>
    ''' Each register's slice starts at twice its offset from xStartAddr and is written only if it
    ''' fits entirely. Example: xStartAddr 100 and "AABBCCDD"; a 2-byte register at 102 gets "CCDD",
    ''' while one at 103 would need characters 6 to 9 and is skipped. Always returns True.
    ''' </summary>
    Public Function SetRegAscData(xStartAddr As Integer, xData As String) As Boolean
        Dim larr As DataRow()
        Dim lstart, lend As Integer
        Dim lRegAddr As New bcRegAddrMap
        Dim lRegData As New bcRegData

        larr = mModelConfig.GetRegAddrMapRow(xStartAddr, CInt(xStartAddr + xData.Length / 2))

        For Each ldr As DataRow In larr
            lRegAddr.SourceRow = ldr
            lstart = (lRegAddr.Reg_FromAddr - xStartAddr) * 2
            lend = lstart + lRegAddr.Reg_ByteLength * 2 - 1
            If lstart < xData.Length AndAlso lend <= xData.Length Then
                lRegData.SourceRow = mdtRegData.Rows.Find(New Object() {lRegAddr.Page_Name, lRegAddr.Reg_Name})
                If Not lRegData.SourceRow Is Nothing Then
                    lRegData.Reg_Value = xData.Substring(lstart, lRegAddr.Reg_ByteLength * 2)
                End If
            End If
        Next

        Return True
    End Function



    ''' <summary>
    ''' Runs the "ReadConfig" program, then decodes all pages so the typed tables and identity
    ''' properties show what the device returned.
    ''' </summary>
    Public Function ReadConfig(Optional mac As String = "") As Boolean
        If mChannel Is Nothing Then
            mErrMessage = mErr_ChannelIsNothing
            Return False
        End If

        If DoRegProg("ReadConfig", mac) = False Then Return False

        Return UpdateObjectData()

    End Function

    ''' <summary>
    ''' Same as ReadConfig for any named program.
    ''' </summary>
    Public Function ReadRegProg(xProgName As String, Optional mac As String = "") As Boolean
        If mChannel Is Nothing Then
            mErrMessage = mErr_ChannelIsNothing
            Return False
        End If

        If DoRegProg(xProgName, mac) = False Then Return False

        Return UpdateObjectData()
    End Function

    ''' <summary>
    ''' Encodes the typed pages into registers, sends them with "WriteConfig", then reads the whole
    ''' configuration back so the local copy matches the device.
    ''' </summary>
    Public Function WriteConfig(Optional mac As String = "") As Boolean
        If mChannel Is Nothing Then
            mErrMessage = mErr_ChannelIsNothing
            Return False
        End If

        If UpdateRegData() = False Then Return False

        If DoRegProg("WriteConfig", mac) = False Then Return False

        Return ReadConfig(mac)
    End Function

    ''' <summary>
    ''' Like WriteConfig without the readback.
    ''' </summary>
    Public Function WriteRegProg(xProgName As String, Optional mac As String = "") As Boolean
        If mChannel Is Nothing Then
            mErrMessage = mErr_ChannelIsNothing
            Return False
        End If

        If UpdateRegData() = False Then Return False

        Return DoRegProg(xProgName, mac)

    End Function


    ''' <summary>
    ''' Sends the reboot command (REST) to the module; True when it answers REST&gt;OK. The module
    ''' is silent while it restarts.
    ''' </summary>
    Public Function RebootHardware() As Boolean
        If mChannel Is Nothing Then
            mErrMessage = mErr_ChannelIsNothing
            Return False
        End If

        ' Frame is "#", the station as two hex digits, "REST" and a carriage return; station 1
        ' gives "#01REST" plus CR.
        If Not mChannel.SendMessage(Encoding.ASCII.GetBytes("#" & CByte(StationNo).ToString("X2") & "REST" & vbCr)) Then
            mErrMessage = mChannel.ErrMessage
            Return False
        End If

        Dim lReply() As Byte = mChannel.GetByteData()
        If lReply Is Nothing OrElse Not Encoding.ASCII.GetString(lReply).Contains("REST>OK") Then
            mErrMessage = "Reboot is not accepted."
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' AcceptChanges comes first because SetModified needs Unchanged rows; the fresh table is then
    ''' decoded like any loaded one.
    ''' </summary>
    Public Function SetToDefaultConfig() As Boolean
        Dim ldt As DataTable

        ldt = MyModelConfig.CreateNewRegDataDT()
        ldt.AcceptChanges()
        For Each ldr As DataRow In ldt.Rows
            ldr.SetModified()
        Next

        Return SetRegData(ldt)
    End Function

    ''' <summary>
    ''' Disconnects an open channel and closes the form for real; mClosingForm is set around Close
    ''' so the FormClosing handler does not turn it into a hide.
    ''' </summary>
    Public Sub Close()
        If Not mChannel Is Nothing AndAlso mChannel.Connected Then mChannel.Disconnect()
        If MyConfigForm IsNot Nothing Then
            mClosingForm = True
            MyConfigForm.Close()
            mClosingForm = False
        End If
    End Sub

    Private Sub MyConfigForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyConfigForm.FormClosing
        ' A user closing the window only hides it, keeping the form for ShowConfigForm; closes
        ' from Close or for other reasons proceed.
        If e.CloseReason = CloseReason.UserClosing AndAlso Not mClosingForm Then
            e.Cancel = True
            MyConfigForm.Hide()
        End If
    End Sub

End Class
