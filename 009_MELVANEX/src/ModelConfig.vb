' Loads a device register configuration (pages, register address map, user-defined register types,
' program steps and enum value lists) through a cDaConn into cached DataTables, then answers
' lookups and builds per-page data tables from them. InitData must run first: it stores the
' bpGarveFen reference, fills each table in turn, and regroups the enum rows into one DataTable
' per enum name. The lookup methods then query those cached tables with filtered, sorted Select
' calls or with primary-key Find. CreatePageDataset combines page info, address-map rows,
' defined-type rows and the bpGarveFen datatype map into one table per page. Failures set
' mErrMessage and return Nothing or False rather than throwing, except where a table is used
' before InitData has filled it.
Imports MELVANEX.cDaUtil

Public Class ModelConfig
    Inherits cNStepBase
    ''' <summary>
    ''' Model_ID is used as the DataSet name in CreatePageDataset; the other fields are not read by
    ''' this class.
    ''' </summary>
    Friend Model_ID, Model_Name, Model_Version, Class_name, Assambly_name, Description As String
    ''' <summary>
    ''' Set by InitData; CreatePageTableStructure reads its RegDatatypeMapDT to turn each register's
    ''' Reg_DataType into a column type and length.
    ''' </summary>
    Private mGarveFen As bpGarveFen
    ''' <summary>
    ''' All four tables are Nothing until InitData fills them, so the properties return Nothing and
    ''' the lookups throw NullReferenceException before that call.
    ''' </summary>
    Private mdtPageInfo, mdtRegMap, mdtDefinedType, mdtRegProg As DataTable
    ''' <summary>
    ''' Holds one DataTable per enum name, each named after its PropName and keyed by PropValue,
    ''' built at the end of InitData.
    ''' </summary>
    Private mdsEnumValues As DataSet
    'Add-In Data
    '============================================================================
    Public ReadOnly Property PageInfoDT As DataTable
        Get
            Return mdtPageInfo
        End Get
    End Property
    Public ReadOnly Property RegMapDT As DataTable
        Get
            Return mdtRegMap
        End Get
    End Property
    Public ReadOnly Property DefinedTypeDT As DataTable
        Get
            Return mdtDefinedType
        End Get
    End Property
    Public ReadOnly Property RegProgDT As DataTable
        Get
            Return mdtRegProg
        End Get
    End Property
    ''' <summary>
    ''' Matches xEnumName against the table names built in InitData; a missing name sets mErrMessage
    ''' and returns Nothing instead of throwing.
    ''' </summary>
    Public Function GetEnumValueDT(ByVal xEnumName As String) As DataTable
        If (Not mdsEnumValues.Tables.Contains(xEnumName)) Then
            mErrMessage = "Enum Value not found."
            Return Nothing
        End If
        Return mdsEnumValues.Tables(xEnumName)
    End Function
    ''' <summary>
    ''' Builds the empty, typed schema for the register address map; InitData fills it through
    ''' FillSelectData, and its composite key lets GetRegAddrMapRow(page, register) use Rows.Find.
    ''' </summary>
    Public Function CreateTable_Reg_AddrMap() As DataTable
        Dim xTable As New DataTable("Reg_AddrMap")

        Dim xCol As New DataColumn("Page_Name", System.Type.GetType("System.String"))
        With xCol
            ' Page_Name and Reg_Name are the key columns, so they reject nulls; the other columns
            ' allow nulls and default to "" or 0.
            .AllowDBNull = False
            ' AutoIncrement is off on every column here, so the seed and step settings have no
            ' effect.
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 30
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Reg_Name", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = False
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 50
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)
        xCol = New DataColumn("Reg_HexAddr", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 5
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)
        xCol = New DataColumn("Reg_FromAddr", System.Type.GetType("System.Int32"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)
        xCol = New DataColumn("Reg_ToAddr", System.Type.GetType("System.Int32"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)
        xCol = New DataColumn("Reg_ByteLength", System.Type.GetType("System.Int16"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0S
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Reg_DataType", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 20
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Reg_Accessible", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 5
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Reg_EnumName", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 30
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Reg_Min", System.Type.GetType("System.Double"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0.0
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Reg_Max", System.Type.GetType("System.Double"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0.0
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Reg_Remark", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 255
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)


        xCol = New DataColumn("Reg_Value", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            ' Works out to 536870910 characters (1024 * 1024 * 512 = 536870912, minus 2), which
            ' still fits in an Integer.
            .MaxLength = (1024 * 1024 * 512) - 2
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        ' xPK(1) declares two elements, indexes 0 and 1, so a register name must be unique within
        ' its page rather than across all pages.
        Dim xPK(1) As DataColumn
        xPK(0) = xTable.Columns("Page_Name")
        xPK(1) = xTable.Columns("Reg_Name")
        xTable.PrimaryKey = xPK
        Return xTable
    End Function
    ''' <summary>
    ''' Uses the same columns and key as the address map, but here Page_Name holds the defined type
    ''' name that a page's page_typeof points to, and each row is one register of that type.
    ''' </summary>
    Public Function CreateTable_Reg_DefinedType() As DataTable
        Dim xTable As New DataTable("Reg_DefinedType")

        Dim xCol As New DataColumn("Page_Name", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = False
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 30
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Reg_Name", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = False
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 50
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)
        xCol = New DataColumn("Reg_HexAddr", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 5
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)
        xCol = New DataColumn("Reg_FromAddr", System.Type.GetType("System.Int32"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)
        xCol = New DataColumn("Reg_ToAddr", System.Type.GetType("System.Int32"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)
        xCol = New DataColumn("Reg_ByteLength", System.Type.GetType("System.Int16"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0S
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Reg_DataType", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 20
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Reg_Accessible", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 5
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Reg_EnumName", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 30
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Reg_Min", System.Type.GetType("System.Double"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0.0
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Reg_Max", System.Type.GetType("System.Double"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0.0
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Reg_Remark", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 255
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)


        xCol = New DataColumn("Reg_Value", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = (1024 * 1024 * 512) - 2
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        Dim xPK(1) As DataColumn
        xPK(0) = xTable.Columns("Page_Name")
        xPK(1) = xTable.Columns("Reg_Name")
        xTable.PrimaryKey = xPK
        Return xTable
    End Function
    ''' <summary>
    ''' Flat enum list as read from the source: each row pairs an enum name with a value name and
    ''' its integer value, and the name pair is the key.
    ''' </summary>
    Public Function CreateTable_Reg_EnumValue() As DataTable
        Dim xTable As New DataTable("Reg_EnumValue")

        Dim xCol As New DataColumn("PropName", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = False
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 30
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("ValueName", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = False
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 50
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("PropValue", System.Type.GetType("System.Int32"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)


        Dim xPK(1) As DataColumn
        xPK(0) = xTable.Columns("PropName")
        xPK(1) = xTable.Columns("ValueName")
        xTable.PrimaryKey = xPK
        Return xTable
    End Function
    ''' <summary>
    ''' Program steps keyed by PID, CmdName and StartAddr together, so one PID may repeat a command
    ''' at different addresses; GetRegProg orders the steps by SeqNo and then StartAddr.
    ''' </summary>
    Public Function CreateTable_Reg_Prog() As DataTable
        Dim xTable As New DataTable("Reg_Prog")

        Dim xCol As New DataColumn("PID", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = False
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 30
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("SeqNo", System.Type.GetType("System.Int16"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0S
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)


        xCol = New DataColumn("CmdName", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = False
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 5
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)
        xCol = New DataColumn("StartAddr", System.Type.GetType("System.Int32"))
        With xCol
            .AllowDBNull = False
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)
        xCol = New DataColumn("ByteLength", System.Type.GetType("System.Int16"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0S
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("WriteValue", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 255
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("Remark", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 255
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        Dim xPK(2) As DataColumn
        xPK(0) = xTable.Columns("PID")
        xPK(1) = xTable.Columns("CmdName")
        xPK(2) = xTable.Columns("StartAddr")
        xTable.PrimaryKey = xPK
        Return xTable
    End Function
    ''' <summary>
    ''' Per-enum table with PropValue as its only key, so within one enum two value names sharing a
    ''' number, or a null PropValue, make Rows.Add in InitData throw.
    ''' </summary>
    Public Function CreateTable_PropValue() As DataTable
        Dim xTable As New DataTable("PropValue")

        Dim xCol As New DataColumn("PropValue", System.Type.GetType("System.Int32"))
        With xCol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .DefaultValue = 0
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        xCol = New DataColumn("ValueName", System.Type.GetType("System.String"))
        With xCol
            .AllowDBNull = False
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 50
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xTable.Columns.Add(xCol)

        Dim xPK(0) As DataColumn
        xPK(0) = xTable.Columns("PropValue")
        xTable.PrimaryKey = xPK
        Return xTable
    End Function
    ''' <summary>
    ''' Fills the tables in a fixed order and stops at the first FillSelectData failure, copying the
    ''' connection's ErrMessage and returning False; tables already replaced before the failure keep
    ''' their new contents.
    ''' </summary>
    Public Function InitData(ByVal xGarveFen As bpGarveFen, ByVal xDC As cDaConn) As Boolean
        mGarveFen = xGarveFen
        ' No columns are defined here, so the table takes its shape entirely from the fill;
        ' GetPageInfo's Rows.Find needs the fill to give it a single-column primary key.
        mdtPageInfo = New DataTable("page_info")
        If Not xDC.FillSelectData(mdtPageInfo) Then
            mErrMessage = xDC.ErrMessage
            Return False
        End If
        mdtRegMap = CreateTable_Reg_AddrMap()
        If Not xDC.FillSelectData(mdtRegMap) Then
            mErrMessage = xDC.ErrMessage
            Return False
        End If
        mdtDefinedType = CreateTable_Reg_DefinedType()
        If Not xDC.FillSelectData(mdtDefinedType) Then

            mErrMessage = xDC.ErrMessage
            Return False
        End If
        mdtRegProg = CreateTable_Reg_Prog()
        If Not xDC.FillSelectData(mdtRegProg) Then
            mErrMessage = xDC.ErrMessage
            Return False
        End If


        ' Kept local because only the regrouped DataSet built from it is stored.
        Dim xEnumValueDT As DataTable = CreateTable_Reg_EnumValue()
        If Not xDC.FillSelectData(xEnumValueDT) Then
            mErrMessage = xDC.ErrMessage
            Return False
        End If
        Dim xPropName As String = ""
        Dim xPropValueDt As DataTable = Nothing
        mdsEnumValues = New DataSet
        ' Sorting by PropName puts each enum's rows next to each other, so a new table starts only
        ' when the name changes; for example rows (Mode,1,Off), (Mode,2,On) and (Speed,0,Low) give
        ' table Mode with two rows and table Speed with one, each ordered by PropValue.
        For Each xRow As DataRow In xEnumValueDT.Select("", "PropName, PropValue")
            If xRow("PropName").ToString <> xPropName Then
                xPropName = xRow("PropName").ToString '' Add New DataTable
                xPropValueDt = CreateTable_PropValue()
                xPropValueDt.TableName = xPropName
                mdsEnumValues.Tables.Add(xPropValueDt)
            End If
            ' Values are passed in CreateTable_PropValue column order: PropValue first, then
            ' ValueName.
            xPropValueDt.Rows.Add(New Object() {xRow("PropValue"), xRow("ValueName")})
        Next

        Return True
    End Function
    ''' <summary>
    ''' Looks the page up by primary key; a missing page sets mErrMessage and returns Nothing,
    ''' otherwise the row is wrapped in a bcPageInfo.
    ''' </summary>
    Public Function GetPageInfo(ByVal xPagename As String) As bcPageInfo
        Dim xRow As DataRow = mdtPageInfo.Rows.Find(xPagename)
        If xRow Is Nothing Then
            mErrMessage = "Page is not found."
            Return Nothing
        End If
        Return New bcPageInfo(xRow)
    End Function
    Public Function GetRegAddrMapRow(ByVal xPageName As String) As DataRow()
        ' Single quotes are doubled so a page name containing one cannot end the filter string
        ' early; because the match uses LIKE, any * or % in the name acts as a wildcard and can
        ' match several pages; results are ordered by page and then start address.
        Return mdtRegMap.Select("Page_name like '" & Replace(xPageName, "'", "''") & "'", "Page_name,Reg_FromAddr")
    End Function
    Public Function GetRegAddrMapRow(ByVal xPageName As String, ByVal xRegName As String) As DataRow
        ' The key values must be in primary-key order (page, then register); Find returns Nothing
        ' when no row matches.
        Return mdtRegMap.Rows.Find(New Object() {xPageName, xRegName})
    End Function
    Public Function GetRegAddrMapRow(ByVal xStartAddr As Integer, ByVal xBytelength As Integer) As DataRow()
        ' Selects registers whose start address lies in the half-open range from xStartAddr up to
        ' xStartAddr + xBytelength; with start 100 and length 4, starts 100 to 103 match, and a
        ' register starting at 98 that spans into the range does not.
        Return mdtRegMap.Select("(Reg_FromAddr >= " & xStartAddr & ") and (Reg_FromAddr < " & xStartAddr + xBytelength & ")", "Reg_FromAddr")
    End Function
    Public Function GetRegDefinedTypeName(ByVal xTypeName As String) As DataRow()
        ' Exact equality on the type name, unlike the LIKE match used for page names; rows come
        ' back ordered by start address.
        Return mdtDefinedType.Select("Page_name='" & Replace(xTypeName, "'", "''") & "'", "Page_name,Reg_FromAddr")
    End Function
    Public Function GetRegDefinedTypeName(ByVal xTypeName As String, ByVal xRegName As String) As DataRow
        ' Returns Nothing when the type has no register of that name.
        Return mdtDefinedType.Rows.Find(New Object() {xTypeName, xRegName})
    End Function
    Public Function GetRegProg(ByVal xPID As String) As DataRow()
        ' The returned steps are sorted by SeqNo, then StartAddr, so callers can run them in
        ' order.
        Return mdtRegProg.Select("PID='" & Replace(xPID, "'", "''") & "'", "SeqNo,StartAddr")
    End Function
    ''' <summary>
    ''' Produces one Reg_Data row per address-map row, in the map's row order; the single
    ''' bcRegAddrMap wrapper is reused by pointing its SourceRow at each map row in turn.
    ''' </summary>
    Public Function CreateNewRegDataDT() As DataTable
        Dim xRegDataDT As DataTable = dsaRegData.CreateTable_Reg_Data()
        Dim xDRAddr As New bcRegAddrMap
        For Each xDRMap As DataRow In mdtRegMap.Rows
            xDRAddr.SourceRow = xDRMap
            xRegDataDT.Rows.Add(New Object() {xDRAddr.Page_Name, xDRAddr.Reg_Name, xDRAddr.Reg_Value})
        Next
        Return xRegDataDT
    End Function
    ''' <summary>
    ''' Adds one typed column per register row to xdtPage; it returns False at the first register
    ''' whose datatype has no mapping, leaving any columns already added in place.
    ''' </summary>
    Private Function CreatePageTableStructure(ByVal xdtPage As DataTable, ByVal xdrsAddr() As DataRow) As Boolean
        Dim xRow As DataRow
        For Each xAddrMapRow As DataRow In xdrsAddr
            ' Single-value Find requires RegDatatypeMapDT to have a one-column primary key on the
            ' datatype name.
            xRow = mGarveFen.RegDatatypeMapDT.Rows.Find(xAddrMapRow("Reg_datatype").ToString)
            If xRow Is Nothing Then
                mErrMessage = "Regdatatype_map not found."
                Return False
            End If
            ' Nulls are refused, so every new row must get a value from the defaults set below.
            With xdtPage.Columns.Add(xAddrMapRow("Reg_name").ToString)
                .AllowDBNull = False
                ' maptotype holds a .NET type name such as System.String, resolved here with
                ' Type.GetType.
                .DataType = System.Type.GetType(xRow("maptotype").ToString)
                Select Case .DataType.ToString
                    Case "System.String"
                        ' A mapped length of zero or less falls back to twice the register's byte
                        ' length, so an 8-byte register gets a 16-character column.
                        If CInt(xRow("MapTypelength")) <= 0 Then
                            .MaxLength = CInt(xAddrMapRow("Reg_ByteLength") * 2)
                        Else
                            .MaxLength = CInt(xRow("MapTypeLength"))
                        End If
                        .DefaultValue = ""
                    ' DateTime columns get a fixed default date, and every other mapped type
                    ' defaults to 0.
                    Case "System.DateTime"
                        .DefaultValue = New Date(2000, 1, 1)
                    Case Else
                        .DefaultValue = 0
                End Select
            End With
        Next
        Return True
    End Function
    ''' <summary>
    ''' Builds a DataSet named after Model_ID with one table per page, added in page_no order; an
    ''' exception, such as two pages with the same name or a register name repeated as a column, is
    ''' caught and returns Nothing.
    ''' </summary>
    Public Function CreatePageDataset() As DataSet
        Try
            Dim xDS As New DataSet(Model_ID)
            Dim xDT As DataTable
            Dim xDRAddr() As DataRow
            Dim xDRType() As DataRow
            For Each xPageRow As DataRow In mdtPageInfo.Select("", "page_no")
                ' The page's registers are fetched through the LIKE lookup, ordered by start
                ' address.
                xDRAddr = GetRegAddrMapRow(xPageRow("page_name").ToString)
                xDT = xDS.Tables.Add(xPageRow("page_name").ToString)
                ' A page with no page_typeof is flat: one column per register and a single row
                ' holding the values.
                If GetDataValue(xPageRow("Page_typeof"), "").ToString.Trim = "" Then
                    If Not CreatePageTableStructure(xDT, xDRAddr) Then
                        Return Nothing
                    End If
                    ' The one data row starts out with each column's default value.
                    xDT.Rows.Add(xDT.NewRow)
                Else    '' Page Detail is define place - Find PK of Detail DT
                    ' A page with a page_typeof becomes a detail table: each of the page's
                    ' registers is a row keyed by Reg_name, and the columns come from the
                    ' registers of the defined type it names.
                    xDT.Columns.Add("Reg_name", System.Type.GetType("System.String"))
                    Dim xKey(0) As DataColumn
                    xKey(0) = xDT.Columns("Reg_name")
                    xDT.PrimaryKey = xKey
                    xDRType = GetRegDefinedTypeName(xPageRow("page_typeof").ToString)
                    ' For example, a type with registers A and B and a page with registers R1, R2
                    ' and R3 give columns Reg_name, A and B and three rows, R1 to R3.
                    If Not CreatePageTableStructure(xDT, xDRType) Then
                        Return Nothing
                    End If
                    For Each xRowData As DataRow In xDRAddr
                        ' Only Reg_name is supplied, so the type columns start at their defaults;
                        ' a repeated register name would break the key and be caught below.
                        xDT.Rows.Add(New Object() {xRowData("Reg_name").ToString})
                    Next
                End If
            Next
            Return xDS
        Catch ex As Exception
            mErrMessage = ex.Message
            Return Nothing
        End Try
    End Function
End Class
