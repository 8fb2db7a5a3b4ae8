''' <summary>
''' Defines a nine-column DataTable schema keyed on ConfigID and wraps one row of such a table as
''' typed properties. CreateTable is a shared factory, so a caller builds the table, adds rows, and
''' then attaches a row to an instance through the DataRow constructor. Every property reads and
''' writes the inherited mdrSource row directly, so the row holds the state rather than this object.
''' Getters turn DBNull into 0 or an empty string, and each setter captures the prior cell value
''' before writing and raises a private change event carrying it.
''' </summary>
Public Class bcSysHwConfigList
  Inherits cNStepEntity

  ''' <summary>
  ''' Each event carries the cell value as it was before the write, which may be DBNull if the cell
  ''' held no value.
  ''' </summary>
  Private Event ConfigID_Changed(ByVal xOldValue As Object)
  Private Event Node_Type_Changed(ByVal xOldValue As Object)
  Private Event NodeDescription_Changed(ByVal xOldValue As Object)
  Private Event Channel_Name_Changed(ByVal xOldValue As Object)
  Private Event Model_ID_Changed(ByVal xOldValue As Object)
  Private Event Model_Name_Changed(ByVal xOldValue As Object)
  Private Event FW_Version_Changed(ByVal xOldValue As Object)
  Private Event Serial_Number_Changed(ByVal xOldValue As Object)
  Private Event File_Name_Changed(ByVal xOldValue As Object)

  'Construct the data table schema for SysHwConfigList information
  Public Shared Function CreateTable() As DataTable
    Dim xTable As New DataTable("SysHwConfigList")
    Dim xCol As System.Data.DataColumn
    ' One-element array because the primary key is the single ConfigID column; it is filled only
    ' after all columns exist.
    Dim xPK(0) As System.Data.DataColumn
    'ConfigID
    xCol = New DataColumn("ConfigID", GetType(Integer))
    ' ConfigID may not be null and defaults to 0, so two rows added without setting it both hold 0
    ' and the second breaks the primary key's uniqueness.
    xCol.AllowDBNull = False
    xCol.AutoIncrement = False
    xCol.AutoIncrementSeed = 0
    xCol.AutoIncrementStep = -1
    xCol.MaxLength = -1
    xCol.DefaultValue = 0
    xCol.ReadOnly = False
    xTable.Columns.Add(xCol)
    'Node_Type
    xCol = New DataColumn("Node_Type", GetType(Integer))
    ' Node_Type may be null, but new rows start at 0 through the default, so the getter's null
    ' branch applies only when a row gets DBNull some other way, such as an explicit assignment or
    ' a load.
    xCol.AllowDBNull = True
    xCol.AutoIncrement = False
    xCol.AutoIncrementSeed = 0
    xCol.AutoIncrementStep = -1
    xCol.MaxLength = -1
    xCol.DefaultValue = 0
    xCol.ReadOnly = False
    xTable.Columns.Add(xCol)
    'NodeDescription
    xCol = New DataColumn("NodeDescription", GetType(String))
    xCol.AllowDBNull = True
    xCol.AutoIncrement = False
    xCol.AutoIncrementSeed = 0
    xCol.AutoIncrementStep = -1
    ' MaxLength caps string columns, and assigning a longer value throws instead of truncating, so
    ' a 256-character description is rejected here.
    xCol.MaxLength = 255
    xCol.DefaultValue = ""
    xCol.ReadOnly = False
    xTable.Columns.Add(xCol)
    'Channel_Name
    xCol = New DataColumn("Channel_Name", GetType(String))
    xCol.AllowDBNull = True
    xCol.AutoIncrement = False
    xCol.AutoIncrementSeed = 0
    xCol.AutoIncrementStep = -1
    xCol.MaxLength = 50
    xCol.DefaultValue = ""
    xCol.ReadOnly = False
    xTable.Columns.Add(xCol)
    'Model_ID
    xCol = New DataColumn("Model_ID", GetType(String))
    xCol.AllowDBNull = True
    xCol.AutoIncrement = False
    xCol.AutoIncrementSeed = 0
    xCol.AutoIncrementStep = -1
    xCol.MaxLength = 255
    xCol.DefaultValue = ""
    xCol.ReadOnly = False
    xTable.Columns.Add(xCol)
    'Model_Name
    xCol = New DataColumn("Model_Name", GetType(String))
    xCol.AllowDBNull = True
    xCol.AutoIncrement = False
    xCol.AutoIncrementSeed = 0
    xCol.AutoIncrementStep = -1
    xCol.MaxLength = 20
    xCol.DefaultValue = ""
    xCol.ReadOnly = False
    xTable.Columns.Add(xCol)
    'FW_Version
    xCol = New DataColumn("FW_Version", GetType(String))
    xCol.AllowDBNull = True
    xCol.AutoIncrement = False
    xCol.AutoIncrementSeed = 0
    xCol.AutoIncrementStep = -1
    xCol.MaxLength = 10
    xCol.DefaultValue = ""
    xCol.ReadOnly = False
    xTable.Columns.Add(xCol)
    'Serial_Number
    xCol = New DataColumn("Serial_Number", GetType(String))
    xCol.AllowDBNull = True
    xCol.AutoIncrement = False
    xCol.AutoIncrementSeed = 0
    xCol.AutoIncrementStep = -1
    ' Serial_Number holds at most 8 characters: a 9-character serial makes the setter throw before
    ' its change event is raised.
    xCol.MaxLength = 8
    xCol.DefaultValue = ""
    xCol.ReadOnly = False
    xTable.Columns.Add(xCol)
    'File_Name
    xCol = New DataColumn("File_Name", GetType(String))
    xCol.AllowDBNull = True
    xCol.AutoIncrement = False
    xCol.AutoIncrementSeed = 0
    xCol.AutoIncrementStep = -1
    xCol.MaxLength = 255
    xCol.DefaultValue = ""
    xCol.ReadOnly = False
    xTable.Columns.Add(xCol)
    xPK(0) = xTable.Columns("ConfigID")
    ' Setting PrimaryKey also makes ConfigID unique and lets Rows.Find look rows up by it.
    xTable.PrimaryKey = xPK
    ' The save mode rides on the table itself through ExtendedProperties, so it stays with the
    ' table wherever the table is passed.
    xTable.ExtendedProperties.Add("SaveDataType", DsAdapterSaveData.SaveTable)
    Return xTable
  End Function

  Public Sub New()
    MyBase.New()
  End Sub

  ''' <summary>
  ''' Wraps an existing row, such as one from a table built by CreateTable, by handing it to the
  ''' inherited SourceRow.
  ''' </summary>
  Public Sub New(ByRef xdr As System.Data.DataRow)
    SourceRow = xdr
  End Sub


  Public Property ConfigID() As Integer
    Get
      If mdrSource.IsNull("ConfigID") Then
        Return 0
      Else
        ' DirectCast needs an exact Integer, which the column's Integer type guarantees for any
        ' non-null value.
        Return DirectCast(mdrSource("ConfigID"), Integer)
      End If
    End Get
    Set(ByVal Value As Integer)
      ' OldValue is read before the assignment so the event reports the previous cell value, for
      ' example 5 when ConfigID changes from 5 to 7; the event fires even if the new value equals
      ' the old.
      Dim OldValue As Object = mdrSource("ConfigID")
      ' Writing a ConfigID already used by another row can violate the primary key and throw, and
      ' then no event is raised.
      mdrSource("ConfigID") = Value
      RaiseEvent ConfigID_Changed(OldValue)
    End Set
  End Property

  Public Property Node_Type() As Integer
    Get
      If mdrSource.IsNull("Node_Type") Then
        Return 0
      Else
        Return DirectCast(mdrSource("Node_Type"), Integer)
      End If
    End Get
    Set(ByVal Value As Integer)
      Dim OldValue As Object = mdrSource("Node_Type")
      mdrSource("Node_Type") = Value
      RaiseEvent Node_Type_Changed(OldValue)
    End Set
  End Property

  Public Property NodeDescription() As String
    Get
      ' String getters map DBNull to an empty string, so callers cannot tell a null cell from a
      ' stored empty string.
      If mdrSource.IsNull("NodeDescription") Then
        Return ""
      Else
        Return DirectCast(mdrSource("NodeDescription"), String)
      End If
    End Get
    Set(ByVal Value As String)
      Dim OldValue As Object = mdrSource("NodeDescription")
      mdrSource("NodeDescription") = Value
      RaiseEvent NodeDescription_Changed(OldValue)
    End Set
  End Property

  Public Property Channel_Name() As String
    Get
      If mdrSource.IsNull("Channel_Name") Then
        Return ""
      Else
        Return DirectCast(mdrSource("Channel_Name"), String)
      End If
    End Get
    Set(ByVal Value As String)
      Dim OldValue As Object = mdrSource("Channel_Name")
      mdrSource("Channel_Name") = Value
      RaiseEvent Channel_Name_Changed(OldValue)
    End Set
  End Property

  Public Property Model_ID() As String
    Get
      If mdrSource.IsNull("Model_ID") Then
        Return ""
      Else
        Return DirectCast(mdrSource("Model_ID"), String)
      End If
    End Get
    Set(ByVal Value As String)
      Dim OldValue As Object = mdrSource("Model_ID")
      mdrSource("Model_ID") = Value
      RaiseEvent Model_ID_Changed(OldValue)
    End Set
  End Property

  Public Property Model_Name() As String
    Get
      If mdrSource.IsNull("Model_Name") Then
        Return ""
      Else
        Return DirectCast(mdrSource("Model_Name"), String)
      End If
    End Get
    Set(ByVal Value As String)
      Dim OldValue As Object = mdrSource("Model_Name")
      mdrSource("Model_Name") = Value
      RaiseEvent Model_Name_Changed(OldValue)
    End Set
  End Property

  Public Property FW_Version() As String
    Get
      If mdrSource.IsNull("FW_Version") Then
        Return ""
      Else
        Return DirectCast(mdrSource("FW_Version"), String)
      End If
    End Get
    Set(ByVal Value As String)
      Dim OldValue As Object = mdrSource("FW_Version")
      mdrSource("FW_Version") = Value
      RaiseEvent FW_Version_Changed(OldValue)
    End Set
  End Property

  Public Property Serial_Number() As String
    Get
      If mdrSource.IsNull("Serial_Number") Then
        Return ""
      Else
        Return DirectCast(mdrSource("Serial_Number"), String)
      End If
    End Get
    Set(ByVal Value As String)
      Dim OldValue As Object = mdrSource("Serial_Number")
      mdrSource("Serial_Number") = Value
      RaiseEvent Serial_Number_Changed(OldValue)
    End Set
  End Property

  Public Property File_Name() As String
    Get
      If mdrSource.IsNull("File_Name") Then
        Return ""
      Else
        Return DirectCast(mdrSource("File_Name"), String)
      End If
    End Get
    Set(ByVal Value As String)
      Dim OldValue As Object = mdrSource("File_Name")
      mdrSource("File_Name") = Value
      ' As with every setter, the event fires only after the write succeeds, so handlers find the
      ' new value already in the row.
      RaiseEvent File_Name_Changed(OldValue)
    End Set
  End Property

End Class
