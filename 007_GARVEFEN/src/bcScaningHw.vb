' Defines an in-memory table of scanned hardware channels keyed by Channel_Addr, and a wrapper
' whose typed properties read and write one row of such a table. CreateTable_ScaningHw builds the
' ten-column schema, and a row from that table is handed to the wrapper through the DataRow
' constructor. Each property then addresses its cell by column name through the base class's
' mdrSource. Getters turn DBNull into a fixed fallback for each type. Setters capture the previous
' cell value before writing and pass it to the matching private change event.
Imports MELVANEX.ADO.ADONETEntity
Imports System.Data

Public Class bcScaningHw
    Inherits MELVANEX.cNStepEntity

    ''' <summary>
    ''' Builds a new, unshared table on each call. String columns carry a MaxLength, so storing a
    ''' longer string raises an ArgumentException. For the Int32, DateTime and Boolean columns
    ''' MaxLength is -1, which means no limit. AutoIncrement is off for every column, so the seed
    ''' and step settings have no effect.
    ''' </summary>
    Public Shared Function CreateTable_ScaningHw() As DataTable

        Dim dtScaningHw As DataTable = New DataTable("ScaningHw")
        'Channel_Addr, ComName, Baudrate, ScanState, ScanTime, Model_Name, FW_Version, Serial_no, Module_Name, IsSelected

        Dim llColumn_Channel_Addr As DataColumn = _
        New DataColumn("Channel_Addr", Type.GetType("System.String"))
        ' Channel_Addr is the only column that refuses DBNull from the start, and it becomes the
        ' primary key at the end of this method.
        llColumn_Channel_Addr.AllowDBNull = False
        llColumn_Channel_Addr.AutoIncrement = False
        llColumn_Channel_Addr.AutoIncrementSeed = 0
        llColumn_Channel_Addr.AutoIncrementStep = -1
        llColumn_Channel_Addr.MaxLength = 20
        ' Because the key defaults to an empty string, two new rows added without an address would
        ' both hold "", and adding the second one raises a ConstraintException.
        llColumn_Channel_Addr.DefaultValue = ""
        llColumn_Channel_Addr.ReadOnly = False
        dtScaningHw.Columns.Add(llColumn_Channel_Addr)

        Dim llColumn_ComName As DataColumn = _
            New DataColumn("ComName", Type.GetType("System.String"))
        llColumn_ComName.AllowDBNull = True
        llColumn_ComName.AutoIncrement = False
        llColumn_ComName.AutoIncrementSeed = 0
        llColumn_ComName.AutoIncrementStep = -1
        llColumn_ComName.MaxLength = 20
        ' The string columns default to "" rather than DBNull, so the "" fallbacks in the getters
        ' mostly matter for loaded rows or cells explicitly set to DBNull.
        llColumn_ComName.DefaultValue = ""
        llColumn_ComName.ReadOnly = False
        dtScaningHw.Columns.Add(llColumn_ComName)

        Dim llColumn_Baudrate As DataColumn = _
            New DataColumn("Baudrate", Type.GetType("System.Int32"))
        llColumn_Baudrate.AllowDBNull = True
        llColumn_Baudrate.AutoIncrement = False
        llColumn_Baudrate.AutoIncrementSeed = 0
        llColumn_Baudrate.AutoIncrementStep = -1
        llColumn_Baudrate.MaxLength = -1
        ' A default of 0 matches the Baudrate getter's fallback, so a caller cannot tell an unset
        ' rate from a stored zero.
        llColumn_Baudrate.DefaultValue = 0
        llColumn_Baudrate.ReadOnly = False
        dtScaningHw.Columns.Add(llColumn_Baudrate)

        Dim llColumn_ScanState As DataColumn = _
            New DataColumn("ScanState", Type.GetType("System.Int32"))
        llColumn_ScanState.AllowDBNull = True
        llColumn_ScanState.AutoIncrement = False
        llColumn_ScanState.AutoIncrementSeed = 0
        llColumn_ScanState.AutoIncrementStep = -1
        llColumn_ScanState.MaxLength = -1
        llColumn_ScanState.DefaultValue = 0
        llColumn_ScanState.ReadOnly = False
        dtScaningHw.Columns.Add(llColumn_ScanState)

        Dim llColumn_ScanTime As DataColumn = _
            New DataColumn("ScanTime", Type.GetType("System.DateTime"))
        llColumn_ScanTime.AllowDBNull = True
        llColumn_ScanTime.AutoIncrement = False
        llColumn_ScanTime.AutoIncrementSeed = 0
        llColumn_ScanTime.AutoIncrementStep = -1
        llColumn_ScanTime.MaxLength = -1
        ' ScanTime is the only column with no DefaultValue, so a new row holds DBNull here, and
        ' the getter returns DefaultDate until a time is written.
        llColumn_ScanTime.ReadOnly = False
        dtScaningHw.Columns.Add(llColumn_ScanTime)

        Dim llColumn_Model_Name As DataColumn = _
            New DataColumn("Model_Name", Type.GetType("System.String"))
        llColumn_Model_Name.AllowDBNull = True
        llColumn_Model_Name.AutoIncrement = False
        llColumn_Model_Name.AutoIncrementSeed = 0
        llColumn_Model_Name.AutoIncrementStep = -1
        llColumn_Model_Name.MaxLength = 20
        llColumn_Model_Name.DefaultValue = ""
        llColumn_Model_Name.ReadOnly = False
        dtScaningHw.Columns.Add(llColumn_Model_Name)

        Dim llColumn_FW_Version As DataColumn = _
            New DataColumn("FW_Version", Type.GetType("System.String"))
        llColumn_FW_Version.AllowDBNull = True
        llColumn_FW_Version.AutoIncrement = False
        llColumn_FW_Version.AutoIncrementSeed = 0
        llColumn_FW_Version.AutoIncrementStep = -1
        ' FW_Version and Serial_no allow at most 10 characters, half the limit of the other string
        ' columns.
        llColumn_FW_Version.MaxLength = 10
        llColumn_FW_Version.DefaultValue = ""
        llColumn_FW_Version.ReadOnly = False
        dtScaningHw.Columns.Add(llColumn_FW_Version)

        Dim llColumn_Serial_no As DataColumn = _
            New DataColumn("Serial_no", Type.GetType("System.String"))
        llColumn_Serial_no.AllowDBNull = True
        llColumn_Serial_no.AutoIncrement = False
        llColumn_Serial_no.AutoIncrementSeed = 0
        llColumn_Serial_no.AutoIncrementStep = -1
        llColumn_Serial_no.MaxLength = 10
        llColumn_Serial_no.DefaultValue = ""
        llColumn_Serial_no.ReadOnly = False
        dtScaningHw.Columns.Add(llColumn_Serial_no)

        Dim llColumn_Module_Name As DataColumn = _
            New DataColumn("Module_Name", Type.GetType("System.String"))
        llColumn_Module_Name.AllowDBNull = True
        llColumn_Module_Name.AutoIncrement = False
        llColumn_Module_Name.AutoIncrementSeed = 0
        llColumn_Module_Name.AutoIncrementStep = -1
        llColumn_Module_Name.MaxLength = 20
        llColumn_Module_Name.DefaultValue = ""
        llColumn_Module_Name.ReadOnly = False
        dtScaningHw.Columns.Add(llColumn_Module_Name)

        Dim llColumn_IsSelected As DataColumn = _
            New DataColumn("IsSelected", Type.GetType("System.Boolean"))
        llColumn_IsSelected.AllowDBNull = True
        llColumn_IsSelected.AutoIncrement = False
        llColumn_IsSelected.AutoIncrementSeed = 0
        llColumn_IsSelected.AutoIncrementStep = -1
        llColumn_IsSelected.MaxLength = -1
        ' A new row starts unselected, which is the same value the IsSelected getter returns for
        ' DBNull.
        llColumn_IsSelected.DefaultValue = False
        llColumn_IsSelected.ReadOnly = False
        dtScaningHw.Columns.Add(llColumn_IsSelected)

        ' A one-element array is used because the key is the single Channel_Addr column. Assigning
        ' PrimaryKey also makes that column unique and non-null within the table.
        Dim lRelColumns1(0) As DataColumn
        lRelColumns1(0) = dtScaningHw.Columns("Channel_Addr")
        dtScaningHw.PrimaryKey = lRelColumns1

        Return dtScaningHw

    End Function

    ''' <summary>
    ''' This constructor assigns no source row.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The row is only read here, even though it is passed ByRef. It should come from a table built
    ''' by CreateTable_ScaningHw, or one with the same column names and types, because every
    ''' property looks up its cell by name and the DirectCast calls need the stored type to match
    ''' exactly.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        MyBase.SourceRow = xdr
    End Sub

#Region "     DB Field Infomation  ......................................"

    Public Property Channel_Addr() As String
        Get
            ' A DBNull cell and an empty string both come back as "", so callers cannot tell them
            ' apart. The DirectCast succeeds because the typed column only ever stores a String.
            If mdrSource.IsNull("Channel_Addr") Then
                Return ""
            Else
                Return DirectCast(mdrSource.Item("Channel_Addr"), String)
            End If
        End Get
        Set(ByVal Value As String)
            ' The old value is read before the write so the event receives the prior contents,
            ' which may be DBNull.Value. If the write throws, the event is skipped. For example,
            ' giving this row an address that another row in the same table already holds raises a
            ' ConstraintException at the assignment.
            Dim oldValue As Object
            oldValue = mdrSource.Item("Channel_Addr")
            mdrSource.Item("Channel_Addr") = Value
            RaiseEvent Channel_Addr_Changed(oldValue)
        End Set
    End Property

    Public Property ComName() As String
        Get
            If mdrSource.IsNull("ComName") Then
                Return ""
            Else
                Return DirectCast(mdrSource.Item("ComName"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim oldValue As Object
            oldValue = mdrSource.Item("ComName")
            ' Writing a ComName longer than 20 characters fails at this assignment, before any
            ' event is raised.
            mdrSource.Item("ComName") = Value
            RaiseEvent ComName_Changed(oldValue)
        End Set
    End Property

    Public Property Baudrate() As Int32
        Get
            If mdrSource.IsNull("Baudrate") Then
                Return 0
            Else
                ' DirectCast unboxes the stored value to Int32. This works only because the column
                ' type is Int32, so a row from a table with a different numeric type would throw
                ' an InvalidCastException here.
                Return DirectCast(mdrSource.Item("Baudrate"), Int32)
            End If
        End Get
        Set(ByVal Value As Int32)
            Dim oldValue As Object
            oldValue = mdrSource.Item("Baudrate")
            mdrSource.Item("Baudrate") = Value
            RaiseEvent Baudrate_Changed(oldValue)
        End Set
    End Property

    Public Property ScanState() As Int32
        Get
            ' A null ScanState reads as 0, the same as the column default.
            If mdrSource.IsNull("ScanState") Then
                Return 0
            Else
                Return DirectCast(mdrSource.Item("ScanState"), Int32)
            End If
        End Get
        Set(ByVal Value As Int32)
            Dim oldValue As Object
            oldValue = mdrSource.Item("ScanState")
            mdrSource.Item("ScanState") = Value
            RaiseEvent ScanState_Changed(oldValue)
        End Set
    End Property

    Public Property ScanTime() As Date
        Get
            If mdrSource.IsNull("ScanTime") Then
                ' DefaultDate comes from the base class and stands in for a missing scan time.
                Return DefaultDate
            Else
                Return DirectCast(mdrSource.Item("ScanTime"), Date)
            End If
        End Get
        Set(ByVal Value As Date)
            Dim oldValue As Object
            oldValue = mdrSource.Item("ScanTime")
            ' The DateTime value is stored as given, with no conversion or rounding in this
            ' setter.
            mdrSource.Item("ScanTime") = Value
            RaiseEvent ScanTime_Changed(oldValue)
        End Set
    End Property

    Public Property Model_Name() As String
        Get
            If mdrSource.IsNull("Model_Name") Then
                Return ""
            Else
                Return DirectCast(mdrSource.Item("Model_Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim oldValue As Object
            oldValue = mdrSource.Item("Model_Name")
            mdrSource.Item("Model_Name") = Value
            RaiseEvent Model_Name_Changed(oldValue)
        End Set
    End Property

    Public Property FW_Version() As String
        Get
            If mdrSource.IsNull("FW_Version") Then
                Return ""
            Else
                Return DirectCast(mdrSource.Item("FW_Version"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim oldValue As Object
            oldValue = mdrSource.Item("FW_Version")
            ' Writing a FW_Version longer than 10 characters fails here because of the shorter
            ' column limit.
            mdrSource.Item("FW_Version") = Value
            RaiseEvent FW_Version_Changed(oldValue)
        End Set
    End Property

    Public Property Serial_no() As String
        Get
            If mdrSource.IsNull("Serial_no") Then
                Return ""
            Else
                Return DirectCast(mdrSource.Item("Serial_no"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim oldValue As Object
            oldValue = mdrSource.Item("Serial_no")
            ' Serial_no is also limited to 10 characters, so a longer serial number throws at this
            ' assignment and no event is raised.
            mdrSource.Item("Serial_no") = Value
            RaiseEvent Serial_no_Changed(oldValue)
        End Set
    End Property

    Public Property Module_Name() As String
        Get
            If mdrSource.IsNull("Module_Name") Then
                Return ""
            Else
                Return DirectCast(mdrSource.Item("Module_Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim oldValue As Object
            oldValue = mdrSource.Item("Module_Name")
            mdrSource.Item("Module_Name") = Value
            RaiseEvent Module_Name_Changed(oldValue)
        End Set
    End Property

    Public Property IsSelected() As Boolean
        Get
            ' A null IsSelected reads as False, the same as the column default.
            If mdrSource.IsNull("IsSelected") Then
                Return False
            Else
                Return DirectCast(mdrSource.Item("IsSelected"), Boolean)
            End If
        End Get
        Set(ByVal Value As Boolean)
            Dim oldValue As Object
            oldValue = mdrSource.Item("IsSelected")
            mdrSource.Item("IsSelected") = Value
            RaiseEvent IsSelected_Changed(oldValue)
        End Set
    End Property

#End Region

#Region "     DB Field Modified Event ....................................."


    ''' <summary>
    ''' These events are Private, so only code inside this class can attach handlers. The argument
    ''' is typed Object because the prior cell value can be DBNull.Value instead of the property's
    ''' own type.
    ''' </summary>
    Private Event Channel_Addr_Changed(ByVal xOldValue As Object)

    Private Event ComName_Changed(ByVal xOldValue As Object)

    Private Event Baudrate_Changed(ByVal xOldValue As Object)

    Private Event ScanState_Changed(ByVal xOldValue As Object)

    Private Event ScanTime_Changed(ByVal xOldValue As Object)

    Private Event Model_Name_Changed(ByVal xOldValue As Object)

    Private Event FW_Version_Changed(ByVal xOldValue As Object)

    Private Event Serial_no_Changed(ByVal xOldValue As Object)

    Private Event Module_Name_Changed(ByVal xOldValue As Object)

    Private Event IsSelected_Changed(ByVal xOldValue As Object)

#End Region

End Class
