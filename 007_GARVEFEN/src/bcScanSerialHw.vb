' Defines the schema of the ScanSerialHw table and a typed wrapper around one of its rows.
' CreateTable builds a new DataTable with six columns keyed on StationNo. An instance is bound to
' one row of such a table through its row constructor, and each property reads or writes the
' matching column. Getters turn DBNull into an empty string or False. Setters, except StationNo's,
' raise a private change event carrying the value the row held before the write.
Imports MELVANEX
Imports MELVANEX.cValue
Imports MELVANEX.cError

Public Class bcScanSerialHw
    Inherits cNStepEntity

    ''' <summary>
    ''' Each call returns a new, empty table with no rows and no data set, so callers add rows
    ''' themselves.
    ''' </summary>
    Public Shared Function CreateTable() As DataTable
        Dim xdt As DataTable
        xdt = New DataTable("ScanSerialHw")
        'Primary key is StationNo for now. Can change later.
        Dim xcol As DataColumn = New DataColumn("StationNo", GetType(String))
        ' AllowDBNull is True here, but it no longer holds once this column becomes the primary
        ' key below, because ADO.NET makes key columns non-null.
        xcol.AllowDBNull = True
        xcol.AutoIncrement = False
        ' AutoIncrement is off, so the seed and step have no effect on this column or on any later
        ' one.
        xcol.AutoIncrementSeed = 0
        xcol.AutoIncrementStep = -1
        ' A string longer than MaxLength is rejected when written to the row; with 20, a
        ' 21-character station number throws.
        xcol.MaxLength = 20
        xcol.DefaultValue = ""
        xcol.ReadOnly = False
        xdt.Columns.Add(xcol)

        xcol = New DataColumn("Model_Name", GetType(String))
        xcol.AllowDBNull = True
        xcol.AutoIncrement = False
        xcol.AutoIncrementSeed = 0
        xcol.AutoIncrementStep = -1
        xcol.MaxLength = 20
        xcol.DefaultValue = ""
        xcol.ReadOnly = False
        xdt.Columns.Add(xcol)

        xcol = New DataColumn("FW_Version", GetType(String))
        xcol.AllowDBNull = True
        xcol.AutoIncrement = False
        xcol.AutoIncrementSeed = 0
        xcol.AutoIncrementStep = -1
        xcol.MaxLength = 10
        xcol.DefaultValue = ""
        xcol.ReadOnly = False
        xdt.Columns.Add(xcol)

        xcol = New DataColumn("Serial_no", GetType(String))
        xcol.AllowDBNull = True
        xcol.AutoIncrement = False
        xcol.AutoIncrementSeed = 0
        xcol.AutoIncrementStep = -1
        ' Serial numbers and firmware versions are capped at 10 characters, half the limit of the
        ' name columns.
        xcol.MaxLength = 10
        xcol.DefaultValue = ""
        xcol.ReadOnly = False
        xdt.Columns.Add(xcol)

        xcol = New DataColumn("Module_Name", GetType(String))
        xcol.AllowDBNull = True
        xcol.AutoIncrement = False
        xcol.AutoIncrementSeed = 0
        xcol.AutoIncrementStep = -1
        xcol.MaxLength = 20
        xcol.DefaultValue = ""
        xcol.ReadOnly = False
        xdt.Columns.Add(xcol)

        xcol = New DataColumn("IsSelected", GetType(Boolean))
        xcol.AllowDBNull = True
        xcol.AutoIncrement = False
        xcol.AutoIncrementSeed = 0
        xcol.AutoIncrementStep = -1
        ' -1 leaves the length unlimited, the setting used for this Boolean column.
        xcol.MaxLength = -1
        xcol.DefaultValue = False
        xcol.ReadOnly = False
        xdt.Columns.Add(xcol)



        ' PrimaryKey takes an array of columns, hence the one-element array; a second row with an
        ' existing StationNo then fails as a constraint violation.
        Dim xCols(0) As DataColumn
        xCols(0) = xdt.Columns("StationNo")
        xdt.PrimaryKey = xCols

        'Storing data
        xdt.ExtendedProperties.Add("SaveDataType", DsAdapterSaveData.DeleteInsert)


        Return xdt
    End Function

    ''' <summary>
    ''' Binds no row, and every property indexes mdrSource, so a row must be assigned before any
    ''' property is used.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Binds the wrapper to an existing row through the base class's SourceRow.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        SourceRow = xdr
    End Sub


    Public Property StationNo As String
        Get
            ' A null column yields an empty string, so callers never see DBNull; rows created with
            ' the column defaults already hold empty strings.
            If mdrSource.IsNull("StationNo") Then
                Return ""
            Else
                Return CType(mdrSource("StationNo"), String)
            End If
        End Get
        Set(ByVal Value As String)
            ' The previous value is read, but unlike the other setters no change event is raised
            ' for the key column.
            Dim xOldValue As Object = mdrSource("StationNo")
            mdrSource("StationNo") = Value
        End Set
    End Property

    Public Property Model_Name As String
        Get
            If mdrSource.IsNull("Model_Name") Then
                Return ""
            Else
                Return CType(mdrSource("Model_Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            ' The old value is captured before the write so the event reports what was replaced,
            ' which may be DBNull.
            Dim xOldValue As Object = mdrSource("Model_Name")
            mdrSource("Model_Name") = Value
            RaiseEvent Model_Name_Changed(xOldValue)
        End Set
    End Property

    Public Property FW_Version As String
        Get
            If mdrSource.IsNull("FW_Version") Then
                Return ""
            Else
                Return CType(mdrSource("FW_Version"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldValue As Object = mdrSource("FW_Version")
            mdrSource("FW_Version") = Value
            RaiseEvent FW_Version_Changed(xOldValue)
        End Set
    End Property

    Public Property Serial_no As String
        Get
            If mdrSource.IsNull("Serial_no") Then
                Return ""
            Else
                Return CType(mdrSource("Serial_no"), String)
            End If
        End Get
        Set(ByVal Value As String)
            ' Values over 10 characters throw here, before the event is raised.
            Dim xOldValue As Object = mdrSource("Serial_no")
            mdrSource("Serial_no") = Value
            RaiseEvent Serial_no_Changed(xOldValue)
        End Set
    End Property

    Public Property Module_Name As String
        Get
            If mdrSource.IsNull("Module_Name") Then
                Return ""
            Else
                Return CType(mdrSource("Module_Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldValue As Object = mdrSource("Module_Name")
            mdrSource("Module_Name") = Value
            RaiseEvent Module_Name_Changed(xOldValue)
        End Set
    End Property

    Public Property IsSelected As Boolean
        Get
            ' Null reads as False, the same as the column default.
            If mdrSource.IsNull("IsSelected") Then
                Return False
            Else
                Return CType(mdrSource("IsSelected"), Boolean)
            End If
        End Get
        Set(ByVal Value As Boolean)
            Dim xOldValue As Object = mdrSource("IsSelected")
            mdrSource("IsSelected") = Value
            RaiseEvent IsSelected_Changed(xOldValue)
        End Set
    End Property

    ''' <summary>
    ''' Private events can be raised and handled only inside this class; each passes the column's
    ''' prior value as Object.
    ''' </summary>
    Private Event StationNo_Changed(ByVal xOldValue As Object)
    Private Event Model_Name_Changed(ByVal xOldValue As Object)
    Private Event FW_Version_Changed(ByVal xOldValue As Object)
    Private Event Serial_no_Changed(ByVal xOldValue As Object)
    Private Event Module_Name_Changed(ByVal xOldValue As Object)
    Private Event IsSelected_Changed(ByVal xOldValue As Object)
End Class
