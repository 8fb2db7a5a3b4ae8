''' <summary>
''' Wraps a DataRow that holds identification fields and exposes its columns as typed properties.
''' Each getter returns an empty string, or 0 for Check_Sum, when the cell is null, and otherwise
''' converts the stored value. Each setter first saves the current cell value, then writes the new
''' one into the row, then raises a matching private event that carries the old value. All accessors
''' go through mdrSource, so it must refer to a row with these columns before any property is used.
''' </summary>
Public Class bcSystemInfo
    Inherits MELVANEX.cNStepEntity

    Public Sub New()
    End Sub

    Public Sub New(ByRef xdr As DataRow)
        ' Stores the row through the inherited SourceRow; the parameterless constructor sets no
        ' row.
        Me.SourceRow = xdr
    End Sub
    Public Event SystemInfo_GetDataSource()
    ''' <summary>
    ''' These change events carry the cell's previous value, which is DBNull.Value if the column was
    ''' null before the write.
    ''' </summary>
    Private Event Model_Name_Changed(ByVal xOldValue)
    Private Event FW_Version_Changed(ByVal xOldValue)
    Private Event HW_Version_Changed(ByVal xOldValue)
    Private Event Serial_Number_Changed(ByVal xOldValue)
    Private Event MAC_Address_Changed(ByVal xOldValue)
    Private Event Check_Sum_Changed(ByVal xOldValue)
    Private Event Module_Name_Changed(ByVal xOldValue)
    Public Sub GetDataSource()
        ' Only raises SystemInfo_GetDataSource; any loading of data is left to whatever handles
        ' that event.
        RaiseEvent SystemInfo_GetDataSource()
    End Sub
    Public Property Model_Name() As String
        Get
            ' DataRow.IsNull throws if the row has no Model_Name column, so the table must define
            ' it.
            If Me.mdrSource.IsNull("Model_Name") = True Then
                Return ""
            Else
                Return mdrSource("Model_Name")
            End If
        End Get
        Set(value As String)
            Dim vField As Object
            ' The old value is read before the assignment so the change event can report what was
            ' overwritten.
            vField = mdrSource("Model_Name")
            mdrSource("Model_Name") = value
            RaiseEvent Model_Name_Changed(vField)
        End Set
    End Property
    Public Property FW_Version() As String
        Get
            If Me.mdrSource.IsNull("FW_Version") = True Then
                Return ""
            Else
                Return mdrSource("FW_Version")
            End If
        End Get
        Set(value As String)
            Dim vField As Object
            vField = mdrSource("FW_Version")
            mdrSource("FW_Version") = value
            RaiseEvent FW_Version_Changed(vField)
        End Set
    End Property
    Public Property HW_Version() As String
        Get
            If Me.mdrSource.IsNull("HW_Version") = True Then
                Return ""
            Else
                Return mdrSource("HW_Version")
            End If
        End Get
        Set(value As String)
            Dim vField As Object
            vField = mdrSource("HW_Version")
            mdrSource("HW_Version") = value
            RaiseEvent HW_Version_Changed(vField)
        End Set
    End Property
    Public Property Serial_Number() As String
        Get
            If Me.mdrSource.IsNull("Serial_Number") = True Then
                Return ""
            Else
                Return mdrSource("Serial_Number")
            End If
        End Get
        Set(value As String)
            Dim vField As Object
            vField = mdrSource("Serial_Number")
            mdrSource("Serial_Number") = value
            RaiseEvent Serial_Number_Changed(vField)
        End Set
    End Property
    Public Property MAC_Address() As String
        Get
            If Me.mdrSource.IsNull("MAC_Address") = True Then
                Return ""
            Else
                Return mdrSource("MAC_Address")
            End If
        End Get
        Set(value As String)
            Dim vField As Object
            vField = mdrSource("MAC_Address")
            mdrSource("MAC_Address") = value
            RaiseEvent MAC_Address_Changed(vField)
        End Set
    End Property
    Public Property Check_Sum() As UInt16
        Get
            If Me.mdrSource.IsNull("Check_Sum") = True Then
                Return 0
            Else
                ' The stored object is converted implicitly to UInt16; a stored 1234 returns 1234,
                ' while 70000 or a negative number raises OverflowException.
                Return mdrSource("Check_Sum")
            End If
        End Get
        Set(value As UInt16)
            Dim vField As Object
            vField = mdrSource("Check_Sum")
            mdrSource("Check_Sum") = value
            RaiseEvent Check_Sum_Changed(vField)
        End Set
    End Property
    Public Property Module_Name() As String
        Get
            If Me.mdrSource.IsNull("Module_Name") = True Then
                Return ""
            Else
                ' A non-null value is converted implicitly to String, so a numeric cell holding 5
                ' comes back as "5".
                Return mdrSource("Module_Name")
            End If
        End Get
        Set(value As String)
            Dim vField As Object
            vField = mdrSource("Module_Name")
            mdrSource("Module_Name") = value
            RaiseEvent Module_Name_Changed(vField)
        End Set
    End Property

End Class
