''' <summary>
''' Provides the Reg_Data table of page/register name pairs with string values, and loads it through
''' cDaConn. CreateTable_Reg_Data builds the schema that all the other members use. InitDataAdapter,
''' called from the base constructor, registers an updatable adapter keyed "Reg_Data".
''' CreateNewDataSet names its DataSet after this type so the base SaveData accepts it. GetModelID
''' reads the SystemInfo page and joins the Model_Name and FW_Version registers into one identifier.
''' </summary>
Public Class dsaRegData
    Inherits cDsAdapter


    ''' <summary>
    ''' Each call returns a new, empty table, so callers never share rows.
    ''' </summary>
    Public Shared Function CreateTable_Reg_Data() As DataTable


        Dim xdt As New DataTable("Reg_Data")

        Dim xdc As DataColumn
        '-- create DataColumn : Page_Name
        xdc = New DataColumn("Page_Name", GetType(System.String))

        With xdc
            .AllowDBNull = False
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 30
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xdt.Columns.Add(xdc)

        '-- create DataColumn : Reg_Name
        xdc = New DataColumn("Reg_Name", GetType(System.String))

        With xdc
            .AllowDBNull = False
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 50
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xdt.Columns.Add(xdc)

        '-- create DataColumn : Reg_Value
        xdc = New DataColumn("Reg_Value", GetType(System.String))

        With xdc
            ' Only Reg_Value may be null; both key columns are required and default to an empty
            ' string.
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 536870910
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xdt.Columns.Add(xdc)

        '-- Set Primary Key 
        Dim xDcArr(1) As DataColumn
        xDcArr(0) = xdt.Columns("Page_Name")
        xDcArr(1) = xdt.Columns("Reg_Name")

        ' The composite key of page then register lets Rows.Find locate a single register.
        xdt.PrimaryKey = xDcArr
        ' This marks the table for writing in the DataSet overload of cDsAdapter.SaveData.
        xdt.ExtendedProperties.Add(SaveDataProp, DsAdapterSaveData.SaveTable)


        CreateTable_Reg_Data = xdt

    End Function
    ''' <summary>
    ''' Assigned from the base constructor through InitDataAdapter, before this constructor body
    ''' runs; giving this field an initializer would overwrite that value.
    ''' </summary>
    Dim mdaRegData As System.Data.Common.DbDataAdapter

    '================================================= Creation Code
    Public Sub New(ByVal xDC As cDaConn)
        MyBase.New(xDC)
    End Sub

    Public Overrides Function CreateNewDataSet() As System.Data.DataSet
        ' The DataSetName must equal the type name, because the base SaveData(DataSet) returns
        ' False for any other name.
        Dim xds As New DataSet(Me.GetType.ToString)
        xds.Tables.Add(CreateTable_Reg_Data())
        Return xds
    End Function

    Protected Overrides Sub InitDataAdapter()
        mdaRegData = AddNewUpdatebleAdapter(CreateTable_Reg_Data())
    End Sub

    Public Function GetRegData() As DataTable
        Dim xDt As DataTable = CreateTable_Reg_Data()
        ' On failure the connection's message is copied and Nothing is returned, so callers must
        ' check for Nothing.
        If DaConn.FillSelectData(xDt) = False Then
            mErrMessage = DaConn.ErrMessage
            Return Nothing
        End If
        Return xDt
    End Function

    Public Function GetRegData(ByVal xPageName As String) As DataTable
        Dim xDt As DataTable = CreateTable_Reg_Data()

        ' Quotes are doubled so the name stays a literal, but LIKE still treats % and _ as
        ' wildcards, so "System%" could match several pages.
        Dim xSql As String = "select * from reg_data Where page_name like '" & Replace(xPageName, "'", "''") & "'"
        If Not DaConn.FillSelectData(xSql, xDt) Then
            mErrMessage = DaConn.ErrMessage
            Return Nothing
        End If
        Return xDt
    End Function
    Public Function GetModelID() As String
        Dim xDt As DataTable = GetRegData("SystemInfo")
        If xDt Is Nothing Then Return ""
        Return GetModelID(xDt)
    End Function
    Public Shared Function GetModelID(ByVal xdtRegData As DataTable) As String

        Dim xModel_ID As String = ""
        ' Key values must be given in PrimaryKey order, page first and then register.
        Dim xdr As DataRow = xdtRegData.Rows.Find(New Object() {"SystemInfo", "Model_Name"})
        If xdr Is Nothing Then Return ""
        ' The stored text goes through ConvStringAsciiToByte with a length of 12, then is decoded
        ' as ASCII and trimmed.
        Dim xbytes As Byte() = HwConfigBase.ConvStringAsciiToByte(xdr("Reg_value").ToString(), 12)
        xModel_ID = (System.Text.Encoding.ASCII.GetString(xbytes)).Trim
        xdr = xdtRegData.Rows.Find(New Object() {"SystemInfo", "FW_Version"})
        ' A missing FW_Version returns "" even when a model name was found.
        If xdr Is Nothing Then Return ""
        xbytes = HwConfigBase.ConvStringAsciiToByte(xdr("Reg_value").ToString(), 8)
        ' If the two values decode to "ABC" and "1.0", the result is "ABC-1.0".
        xModel_ID = xModel_ID & "-" & (System.Text.Encoding.ASCII.GetString(xbytes)).Trim
        Return xModel_ID

    End Function

End Class
