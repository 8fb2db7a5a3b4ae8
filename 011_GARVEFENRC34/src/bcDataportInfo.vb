''' <summary>
''' Wraps one data row holding a data port's settings and status, exposing each column as a typed
''' property. Getters turn a database null into a default (zero for numeric columns, an empty string
''' for Local_IP), so a caller cannot tell a null from a stored zero. Each setter reads the column's
''' previous contents before writing and passes them to a private per-column change event.
''' SetDataSource and GetDataSource only raise public events, so any transfer between the row and
''' its consumers is left to their handlers.
''' </summary>
Public Class bcDataportInfo
    Inherits MELVANEX.cNStepEntity

#Region " Field Properties   "
    Public Property Port_Number As UInt16
        Get
            ' Returning Nothing from a UInt16 getter yields 0, so a null port reads the same as
            ' port 0, and nothing here writes a null back.
            If mdrSource.IsNull("Port_Number") = True Then
                Return Nothing
            Else
                ' CType converts the boxed value, so the column may hold any numeric type whose
                ' value fits in UInt16; a value out of that range throws an OverflowException.
                Return CType(mdrSource("Port_Number"), UInt16)
            End If
        End Get
        Set(ByVal value As UInt16)
            ' The old value is read before the assignment so the event receives the prior
            ' contents; a null column set to 502 raises the event with DBNull.Value.
            Dim xOldValue As Object = mdrSource("Port_Number")
            mdrSource("Port_Number") = value
            RaiseEvent Port_Number_Changed(xOldValue)
        End Set
    End Property

    Public Property Keep_Alive As UInt16
        Get
            If mdrSource.IsNull("Keep_Alive") = True Then
                Return Nothing
            Else
                Return CType(mdrSource("Keep_Alive"), UInt16)
            End If
        End Get
        Set(ByVal value As UInt16)
            Dim xOldValue As Object = mdrSource("Keep_Alive")
            mdrSource("Keep_Alive") = value
            RaiseEvent Keep_Alive_Changed(xOldValue)
        End Set
    End Property

    Public Property Socket_Type As Int16
        Get
            If mdrSource.IsNull("Socket_Type") = True Then
                Return Nothing
            Else
                ' DirectCast, unlike the CType used for the unsigned columns, requires the boxed
                ' value to be exactly Int16, so a column stored as Int32 throws
                ' InvalidCastException here.
                Return DirectCast(mdrSource("Socket_Type"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object = mdrSource("Socket_Type")
            mdrSource("Socket_Type") = value
            RaiseEvent Socket_Type_Changed(xOldValue)
        End Set
    End Property

    Public Property Cut_Ctrl As Int16
        Get
            If mdrSource.IsNull("Cut_Ctrl") = True Then
                Return Nothing
            Else
                Return DirectCast(mdrSource("Cut_Ctrl"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object = mdrSource("Cut_Ctrl")
            mdrSource("Cut_Ctrl") = value
            RaiseEvent Cut_Ctrl_Changed(xOldValue)
        End Set
    End Property

    Public Property resv As Int16
        Get
            If mdrSource.IsNull("resv") = True Then
                Return Nothing
            Else
                Return DirectCast(mdrSource("resv"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object = mdrSource("resv")
            mdrSource("resv") = value
            RaiseEvent resv_Changed(xOldValue)
        End Set
    End Property

    Public Property Idle_Cnt As UInt32
        Get
            If mdrSource.IsNull("Idle_Cnt") = True Then
                Return Nothing
            Else
                Return CType(mdrSource("Idle_Cnt"), UInt32)
            End If
        End Get
        Set(ByVal value As UInt32)
            Dim xOldValue As Object = mdrSource("Idle_Cnt")
            mdrSource("Idle_Cnt") = value
            RaiseEvent Idle_Cnt_Changed(xOldValue)
        End Set
    End Property

    Public Property Local_IP As String
        Get
            If mdrSource.IsNull("Local_IP") = True Then
                ' Unlike the numeric getters, a null address comes back as an empty string rather
                ' than a zero-valued default.
                Return ""
            Else
                Return DirectCast(mdrSource("Local_IP"), String)
            End If
        End Get
        Set(ByVal value As String)
            Dim xOldValue As Object = mdrSource("Local_IP")
            mdrSource("Local_IP") = value
            RaiseEvent Local_IP_Changed(xOldValue)
        End Set
    End Property

    Public Property SIM_Status As Int16
        Get
            If mdrSource.IsNull("SIM_Status") = True Then
                Return Nothing
            Else
                Return DirectCast(mdrSource("SIM_Status"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object = mdrSource("SIM_Status")
            mdrSource("SIM_Status") = value
            RaiseEvent SIM_Status_Changed(xOldValue)
        End Set
    End Property

#End Region

#Region " Constructors "
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Every property reads and writes mdrSource, so an instance built with the parameterless
    ''' constructor needs a row supplied before any property is touched.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        Me.SourceRow = xdr
    End Sub

#End Region

#Region " Events on Field Property "
    ''' <summary>
    ''' Each setter raises its matching event with the value the column held before the write; being
    ''' Private, these can only be handled inside this class.
    ''' </summary>
    Private Event Port_Number_Changed(ByVal xOldValue As Object)
    Private Event Keep_Alive_Changed(ByVal xOldValue As Object)
    Private Event Socket_Type_Changed(ByVal xOldValue As Object)
    Private Event Cut_Ctrl_Changed(ByVal xOldValue As Object)
    Private Event Idle_Cnt_Changed(ByVal xOldValue As Object)
    Private Event resv_Changed(ByVal xOldValue As Object)
    Private Event Local_IP_Changed(ByVal xOldValue As Object)
    Private Event SIM_Status_Changed(ByVal xOldValue As Object)
#End Region

#Region " Events Raising Sub "
    ''' <summary>
    ''' Only raises the public event; with no subscriber attached the call has no effect, so
    ''' whatever moves data between this row and its consumers lives in the handler.
    ''' </summary>
    Public Sub SetDataSource()
        RaiseEvent DataportInfo_SetDataSource()
    End Sub
    Public Sub GetDataSource()
        RaiseEvent DataportInfo_GetDataSource()
    End Sub
#End Region

#Region " Controls Bound Events "
    Public Event DataportInfo_SetDataSource()
    Public Event DataportInfo_GetDataSource()
#End Region

End Class
