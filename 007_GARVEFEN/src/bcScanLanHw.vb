' Defines a table of hardware found by a LAN scan and a row wrapper that reads and writes one of
' its rows. CreateTable builds the shared schema of seven columns, keyed on IP address, and tags
' it with a save mode for the MELVANEX data adapter. The class wraps a row from that table through
' the inherited SourceRow and exposes typed properties over its columns. Getters turn DBNull into
' an empty string or False, and most setters raise a private change event that carries the
' previous value.
Imports MELVANEX
Public Class bcScanLanHw
    Inherits cNStepEntity
    ''' <summary>
    ''' Returns a fresh, empty table each call; callers must fill it with rows whose column names
    ''' match the property accessors below.
    ''' </summary>
    Public Overloads Shared Function CreateTable() As DataTable
        Dim xDt As DataTable = New DataTable("ScanLanHw")
        Dim xcol As DataColumn = New DataColumn("IPAddress", GetType(String))
        With xcol
            .AllowDBNull = True
            ' AutoIncrement is off, so the seed and step settings have no effect on any column
            ' here.
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            ' Strings longer than MaxLength are rejected when assigned to the row, so a
            ' 31-character IP address text fails here, as would an 11-character FW_Version.
            .MaxLength = 30
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xDt.Columns.Add(xcol)

        xcol = New DataColumn("Model_Name", GetType(String))
        With xcol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 20
            .DefaultValue = ""
            .ReadOnly = False
        End With

        xDt.Columns.Add(xcol)

        xcol = New DataColumn("FW_Version", GetType(String))
        With xcol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 10
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xDt.Columns.Add(xcol)

        xcol = New DataColumn("Serial_Number", GetType(String))
        With xcol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 10
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xDt.Columns.Add(xcol)


        xcol = New DataColumn("Module_Name", GetType(String))
        With xcol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 20
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xDt.Columns.Add(xcol)

        xcol = New DataColumn("MAC_Address", GetType(String))
        With xcol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            .MaxLength = 20
            .DefaultValue = ""
            .ReadOnly = False
        End With
        xDt.Columns.Add(xcol)


        xcol = New DataColumn("IsSelected", GetType(Boolean))
        With xcol
            .AllowDBNull = True
            .AutoIncrement = False
            .AutoIncrementSeed = 0
            .AutoIncrementStep = -1
            ' -1 means no length limit, the only value that fits a non-string column.
            .MaxLength = -1
            .DefaultValue = False
            .ReadOnly = False
        End With
        xDt.Columns.Add(xcol)



        ' Setting IPAddress as the primary key also makes it unique and non-null, overriding
        ' AllowDBNull = True above, so adding a second row with the same IP address throws.
        Dim UKeys(0) As DataColumn
        UKeys(0) = xDt.Columns("IPAddress")
        xDt.PrimaryKey = UKeys

        ' Stored with the table so the adapter can read the save mode from the table itself rather
        ' than from the caller.
        xDt.ExtendedProperties.Add("SaveDataType", DsAdapterSaveData.SAVE_FIXED_TABLE)

        Return xDt
    End Function

    ''' <summary>
    ''' Attaches no row; a row must be attached before any property is read or set, since every
    ''' accessor goes to mdrSource.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Binds this wrapper to an existing row, so property writes change that row directly rather
    ''' than a copy.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        SourceRow = xdr
    End Sub
    Public Property IPAddress As String
        Get
            ' DBNull cannot convert to String, so null is mapped to an empty string before the
            ' implicit conversion.
            If mdrSource.IsNull("IPAddress") Then Return ""
            Return mdrSource("IPAddress")
        End Get
        Set(value As String)
            ' The old value is captured here, but unlike the other setters no change event is
            ' raised afterwards.
            Dim xOldValue = mdrSource("IPAddress")
            mdrSource("IPAddress") = value
        End Set
    End Property
    Public Property Model_Name As String
        Get
            If mdrSource.IsNull("Model_Name") Then Return ""
            Return mdrSource("Model_Name")
        End Get
        Set(value As String)
            ' Read before the write so the event can report what the column held; it may be
            ' DBNull.
            Dim xOldValue = mdrSource("Model_Name")

            mdrSource("Model_Name") = value
            RaiseEvent Model_Name_Changed(xOldValue)
        End Set
    End Property
    Public Property FW_Version As String
        Get
            If mdrSource.IsNull("FW_Version") Then Return ""
            Return mdrSource("FW_Version")
        End Get
        Set(value As String)
            Dim xOldValue = mdrSource("FW_Version")

            mdrSource("FW_Version") = value
            RaiseEvent FW_Version_Changed(xOldValue)
        End Set
    End Property
    ''' <summary>
    ''' The property name differs from its column, Serial_Number, which is limited to 10 characters.
    ''' </summary>
    Public Property Serial_no As String
        Get
            If mdrSource.IsNull("Serial_Number") Then Return ""
            Return mdrSource("Serial_Number")
        End Get
        Set(value As String)
            Dim xOldValue = mdrSource("Serial_Number")
            mdrSource("Serial_Number") = value
            RaiseEvent Serial_no_Changed(xOldValue)
        End Set
    End Property

    Public Property Module_Name As String
        Get
            If mdrSource.IsNull("Module_Name") Then Return ""
            Return mdrSource("Module_Name")
        End Get
        Set(value As String)
            Dim xOldValue = mdrSource("Module_Name")
            mdrSource("Module_Name") = value
            RaiseEvent Module_Name_Changed(xOldValue)
        End Set
    End Property

    Public Property IsSelected As Boolean
        Get
            ' A null flag reads as False, matching the column default.
            If mdrSource.IsNull("IsSelected") Then Return False
            Return mdrSource("IsSelected")
        End Get
        Set(value As Boolean)
            Dim xOldValue = mdrSource("IsSelected")
            mdrSource("IsSelected") = value
            RaiseEvent IsSelected_Changed(xOldValue)
        End Set
    End Property

    ''' <summary>
    ''' These events are Private, so only handlers inside this class can subscribe to them.
    ''' </summary>
    Private Event IPAddress_Changed(ByVal xOldValue As Object)
    Private Event Model_Name_Changed(ByVal xOldValue As Object)
    Private Event FW_Version_Changed(ByVal xOldValue As Object)
    Private Event Serial_no_Changed(ByVal xOldValue As Object)
    Private Event Module_Name_Changed(ByVal xOldValue As Object)
    Private Event IsSelected_Changed(ByVal xOldValue As Object)
End Class
