''' <summary>
''' Exposes one hardware-model record, held as a DataRow in the base class, as string properties for
''' six columns. The DataRow constructor passes the row to SourceRow, and every property then reads
''' or writes mdrSource by column name. Each getter maps DBNull to an empty string. Each setter
''' writes straight into the row and then raises a private change event that carries the column's
''' previous value.
''' </summary>
Public Class bcHwModel
    Inherits cNStepEntity

    '================================================= Creation Code 
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' ByRef only lets the caller's variable be reassigned; the row itself is handed to the base
    ''' SourceRow property.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        SourceRow = xdr
    End Sub

#Region " Class Property declaration "


    Public Property Model_ID() As String
        Get
            ' The IsNull check must come first, because DirectCast of DBNull.Value to String
            ' throws InvalidCastException; as a result a null column and an empty string read the
            ' same.
            If mdrSource.IsNull("Model_ID") Then
                Return ""
            Else
                ' DirectCast does no conversion, so a column holding a non-String value throws
                ' here instead of being turned into text.
                Return DirectCast(mdrSource.Item("Model_ID"), String)
            End If
        End Get

        Set(ByVal Value As String)
            ' The old value is read as Object before the write, so a DBNull can be passed to the
            ' event unchanged.
            Dim oldValue As Object = mdrSource.Item("Model_ID")
            mdrSource.Item("Model_ID") = Value
            ' The event fires after the row already holds the new value, and it fires even when
            ' the value did not change.
            RaiseEvent Model_ID_Changed(oldValue)
        End Set
    End Property

    Public Property Model_Name() As String
        Get
            ' Same null-to-empty read pattern as Model_ID, applied to the Model_Name column.
            If mdrSource.IsNull("Model_Name") Then
                Return ""
            Else
                Return DirectCast(mdrSource.Item("Model_Name"), String)
            End If
        End Get

        Set(ByVal Value As String)
            Dim oldValue As Object = mdrSource.Item("Model_Name")
            mdrSource.Item("Model_Name") = Value
            RaiseEvent Model_Name_Changed(oldValue)
        End Set
    End Property

    Public Property Model_Version() As String
        Get
            If mdrSource.IsNull("Model_Version") Then
                Return ""
            Else
                Return DirectCast(mdrSource.Item("Model_Version"), String)
            End If
        End Get

        Set(ByVal Value As String)
            ' As with the other setters, no length or format check is made here; any limits come
            ' from the row's column definition.
            Dim oldValue As Object = mdrSource.Item("Model_Version")
            mdrSource.Item("Model_Version") = Value
            RaiseEvent Model_Version_Changed(oldValue)
        End Set
    End Property

    Public Property Assambly_Name() As String
        Get
            If mdrSource.IsNull("Assambly_Name") Then
                Return ""
            Else
                Return DirectCast(mdrSource.Item("Assambly_Name"), String)
            End If
        End Get

        Set(ByVal Value As String)
            Dim oldValue As Object = mdrSource.Item("Assambly_Name")
            mdrSource.Item("Assambly_Name") = Value
            RaiseEvent Assambly_Name_Changed(oldValue)
        End Set
    End Property

    Public Property Class_name() As String
        Get
            If mdrSource.IsNull("Class_name") Then
                Return ""
            Else
                Return DirectCast(mdrSource.Item("Class_name"), String)
            End If
        End Get

        Set(ByVal Value As String)
            Dim oldValue As Object = mdrSource.Item("Class_name")
            mdrSource.Item("Class_name") = Value
            RaiseEvent Class_name_Changed(oldValue)
        End Set
    End Property

    Public Property Description() As String
        Get
            If mdrSource.IsNull("Description") Then
                Return ""
            Else
                Return DirectCast(mdrSource.Item("Description"), String)
            End If
        End Get

        Set(ByVal Value As String)
            Dim oldValue As Object = mdrSource.Item("Description")
            mdrSource.Item("Description") = Value
            RaiseEvent Description_Changed(oldValue)
        End Set
    End Property

#End Region
    '================================================= Class Property Changed Event 
#Region " Class Property Changed Event "

    ''' <summary>
    ''' These events are Private, so only code inside this class can attach handlers to them.
    ''' </summary>
    Private Event Model_ID_Changed(ByVal xOldValue As Object)


    Private Event Model_Name_Changed(ByVal xOldValue As Object)


    Private Event Model_Version_Changed(ByVal xOldValue As Object)


    Private Event Assambly_Name_Changed(ByVal xOldValue As Object)


    Private Event Class_name_Changed(ByVal xOldValue As Object)


    Private Event Description_Changed(ByVal xOldValue As Object)

#End Region
End Class
