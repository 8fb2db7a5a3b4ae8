' Exposes three string columns of a DataRow (Page_Name, Reg_Name, Reg_Value) as typed properties.
' Getters turn a database null into an empty string. Setters write straight into the row, then
' raise a private event carrying the cell's previous raw value.
Partial Public Class bcRegData
    Inherits cNStepEntity

    Public Sub New()

    End Sub

    Public Sub New(ByRef xdr As DataRow)
        SourceRow = xdr
    End Sub

    Public Property Page_Name As String
        Get
            ' The null check is needed because DirectCast of DBNull.Value to String would throw
            ' InvalidCastException.
            If (mdrSource.IsNull("Page_Name")) Then
                Return ""
            Else
                Return DirectCast(mdrSource.Item("Page_Name"), String)
            End If
        End Get
        Set(value As String)
            ' Read before overwriting so the event reports the prior value. That value is
            ' DBNull.Value, not "", when the cell was null.
            Dim oldValue = mdrSource.Item("Page_Name")
            mdrSource.Item("Page_Name") = value
            RaiseEvent Page_Name_Changed(oldValue)
        End Set
    End Property


    ''' <summary>
    ''' Being Private, only code within this class's partial parts can handle it.
    ''' </summary>
    Private Event Page_Name_Changed(ByVal xOldValue As Object)
    Public Property Reg_Name As String
        Get
            If (mdrSource.IsNull("Reg_Name")) Then
                Return ""
            Else
                Return DirectCast(mdrSource.Item("Reg_Name"), String)
            End If
        End Get
        Set(value As String)
            Dim oldValue = mdrSource.Item("Reg_Name")
            mdrSource.Item("Reg_Name") = value
            RaiseEvent Reg_Name_Changed(oldValue)
        End Set
    End Property


    Private Event Reg_Name_Changed(ByVal xOldValue As Object)
    Public Property Reg_Value As String
        Get
            If (mdrSource.IsNull("Reg_Value")) Then
                Return ""
            Else
                Return DirectCast(mdrSource.Item("Reg_Value"), String)
            End If
        End Get
        Set(value As String)
            Dim oldValue = mdrSource.Item("Reg_Value")
            mdrSource.Item("Reg_Value") = value
            ' Raised after the write, so a handler that reads Reg_Value already sees the new
            ' value.
            RaiseEvent Reg_Value_Changed(oldValue)
        End Set
    End Property


    Private Event Reg_Value_Changed(ByVal xOldValue As Object)

End Class
