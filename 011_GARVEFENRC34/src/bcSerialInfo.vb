''' <summary>
''' Exposes one row of serial-port settings as typed properties over a DataRow held by the base
''' class (mdrSource). Each property reads its same-named column and maps DBNull to 0. Each setter
''' writes the new value into the row, then raises a private per-column event carrying the value the
''' cell held before. Signed fields are unboxed with DirectCast, while the UInt16 fields rely on
''' implicit conversion. SetDataSource and GetDataSource only raise the two public events, so any
''' copying between the row and other storage is done by the handlers of those events.
''' </summary>
Public Class bcSerialInfo
    Inherits MELVANEX.cNStepEntity

    ''' <summary>
    ''' Raised only by SetDataSource, and the class moves no data itself when this fires.
    ''' </summary>
    Event SerialInfo_SetDataSource()
    ''' <summary>
    ''' Raised only by GetDataSource with no arguments, so handlers must read or write the current
    ''' values through the properties.
    ''' </summary>
    Event SerialInfo_GetDataSource()

    Public Property Baud_Rate() As Int16
        Get
            ' A DBNull cell reads as 0, so callers cannot tell an empty column from one that
            ' stores 0.
            If mdrSource.IsNull("Baud_Rate") = True Then
                Return 0
            Else
                ' DirectCast unboxes only an exact Int16. If the column is typed Int32, even a
                ' small stored value such as 9600 throws InvalidCastException instead of being
                ' converted.
                Return DirectCast(mdrSource.Item("Baud_Rate"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object
            ' The old cell is captured before it is overwritten so the change event can report it.
            ' It may be DBNull.Value when the column was empty, which is why the event parameter
            ' is Object.
            xOldValue = mdrSource.Item("Baud_Rate")
            ' The DataRow converts the boxed value to the column's type on store. If the store
            ' throws, for example on a read-only column, the event below is not raised.
            mdrSource.Item("Baud_Rate") = value
            ' Raised even when the new value equals the old one, because no comparison is made.
            RaiseEvent Baud_Rate_Changed(xOldValue)
        End Set
    End Property
    ''' <summary>
    ''' Private, so only code inside this class can attach handlers. Every column property below
    ''' follows this same read, write, raise pattern.
    ''' </summary>
    Private Event Baud_Rate_Changed(ByVal xOldValue As Object)
    Public Property Data_Bit() As Int16
        Get
            If mdrSource.IsNull("Data_Bit") = True Then
                Return 0
            Else
                Return DirectCast(mdrSource.Item("Data_Bit"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource.Item("Data_Bit")
            mdrSource.Item("Data_Bit") = value
            RaiseEvent Data_Bit_Changed(xOldValue)
        End Set
    End Property
    Private Event Data_Bit_Changed(ByVal xOldValue As Object)
    Public Property Parity() As Int16
        Get
            If mdrSource.IsNull("Parity") = True Then
                Return 0
            Else
                Return DirectCast(mdrSource.Item("Parity"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource.Item("Parity")
            mdrSource.Item("Parity") = value
            RaiseEvent Parity_Changed(xOldValue)
        End Set
    End Property
    Private Event Parity_Changed(ByVal xOldValue As Object)
    Public Property Stop_Bit() As Int16
        Get
            If mdrSource.IsNull("Stop_Bit") = True Then
                Return 0
            Else
                Return DirectCast(mdrSource.Item("Stop_Bit"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource.Item("Stop_Bit")
            mdrSource.Item("Stop_Bit") = value
            RaiseEvent Stop_Bit_Changed(xOldValue)
        End Set
    End Property
    Private Event Stop_Bit_Changed(ByVal xOldValue As Object)
    Public Property Flow_Ctrl() As Int16
        Get
            If mdrSource.IsNull("Flow_Ctrl") = True Then
                Return 0
            Else
                Return DirectCast(mdrSource.Item("Flow_Ctrl"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource.Item("Flow_Ctrl")
            mdrSource.Item("Flow_Ctrl") = value
            RaiseEvent Flow_Ctrl_Changed(xOldValue)
        End Set
    End Property
    Private Event Flow_Ctrl_Changed(ByVal xOldValue As Object)
    Public Property Serial_Type() As Int16
        Get
            If mdrSource.IsNull("Serial_Type") = True Then
                Return 0
            Else
                Return DirectCast(mdrSource.Item("Serial_Type"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource.Item("Serial_Type")
            mdrSource.Item("Serial_Type") = value
            RaiseEvent Serial_Type_Changed(xOldValue)
        End Set
    End Property
    Private Event Serial_Type_Changed(ByVal xOldValue As Object)
    ''' <summary>
    ''' Unlike the Int16 properties, the UInt16 ones read the cell without DirectCast.
    ''' </summary>
    Public Property Recv_Tmo() As UInt16
        Get
            If mdrSource.IsNull("Recv_Tmo") = True Then
                Return 0
            Else
                ' The Object is converted implicitly to UInt16, so other numeric column types are
                ' accepted. A stored Int32 of 500 returns 500, while a negative value or one above
                ' 65535 raises OverflowException.
                Return mdrSource.Item("Recv_Tmo")
            End If
        End Get
        Set(ByVal value As UInt16)
            Dim xOldValue As Object
            xOldValue = mdrSource.Item("Recv_Tmo")
            mdrSource.Item("Recv_Tmo") = value
            RaiseEvent Recv_Tmo_Changed(xOldValue)
        End Set
    End Property
    Private Event Recv_Tmo_Changed(ByVal xOldValue As Object)
    Public Property Max_Pack() As UInt16
        Get
            If mdrSource.IsNull("Max_Pack") = True Then
                Return 0
            Else
                Return mdrSource.Item("Max_Pack")
            End If
        End Get
        Set(ByVal value As UInt16)
            Dim xOldValue As Object
            xOldValue = mdrSource.Item("Max_Pack")
            mdrSource.Item("Max_Pack") = value
            RaiseEvent Max_Pack_Changed(xOldValue)
        End Set
    End Property
    Private Event Max_Pack_Changed(ByVal xOldValue As Object)
    Public Property Force_Transmit() As UInt16
        Get
            If mdrSource.IsNull("Force_Transmit") = True Then
                Return 0
            Else
                Return mdrSource.Item("Force_Transmit")
            End If
        End Get
        Set(ByVal value As UInt16)
            Dim xOldValue As Object
            xOldValue = mdrSource.Item("Force_Transmit")
            mdrSource.Item("Force_Transmit") = value
            RaiseEvent Force_Transmit_Changed(xOldValue)
        End Set
    End Property
    Private Event Force_Transmit_Changed(ByVal xOldValue As Object)
    ''' <summary>
    ''' The delimiter and strip fields use the Int16 DirectCast pattern, so their columns must hold
    ''' Int16 values or reads throw.
    ''' </summary>
    Public Property Delimiter1() As Int16
        Get
            If mdrSource.IsNull("Delimiter1") = True Then
                Return 0
            Else
                Return DirectCast(mdrSource.Item("Delimiter1"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource.Item("Delimiter1")
            mdrSource.Item("Delimiter1") = value
            RaiseEvent Delimiter1_Changed(xOldValue)
        End Set
    End Property
    Private Event Delimiter1_Changed(ByVal xOldValue As Object)
    Public Property Delimiter2() As Int16
        Get
            If mdrSource.IsNull("Delimiter2") = True Then
                Return 0
            Else
                Return DirectCast(mdrSource.Item("Delimiter2"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource.Item("Delimiter2")
            mdrSource.Item("Delimiter2") = value
            RaiseEvent Delimiter2_Changed(xOldValue)
        End Set
    End Property
    Private Event Delimiter2_Changed(ByVal xOldValue As Object)
    Public Property Delimiter_Ctrl() As Int16
        Get
            If mdrSource.IsNull("Delimiter_Ctrl") = True Then
                Return 0
            Else
                Return DirectCast(mdrSource.Item("Delimiter_Ctrl"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource.Item("Delimiter_Ctrl")
            mdrSource.Item("Delimiter_Ctrl") = value
            RaiseEvent Delimiter_Ctrl_Changed(xOldValue)
        End Set
    End Property
    Private Event Delimiter_Ctrl_Changed(ByVal xOldValue As Object)
    Public Property Strip_Delimiter1() As Int16
        Get
            If mdrSource.IsNull("Strip_Delimiter1") = True Then
                Return 0
            Else
                Return DirectCast(mdrSource.Item("Strip_Delimiter1"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource.Item("Strip_Delimiter1")
            mdrSource.Item("Strip_Delimiter1") = value
            RaiseEvent Strip_Delimiter1_Changed(xOldValue)
        End Set
    End Property
    Private Event Strip_Delimiter1_Changed(ByVal xOldValue As Object)
    Public Property Strip_Delimiter2() As Int16
        Get
            If mdrSource.IsNull("Strip_Delimiter2") = True Then
                Return 0
            Else
                Return DirectCast(mdrSource.Item("Strip_Delimiter2"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource.Item("Strip_Delimiter2")
            mdrSource.Item("Strip_Delimiter2") = value
            RaiseEvent Strip_Delimiter2_Changed(xOldValue)
        End Set
    End Property
    Private Event Strip_Delimiter2_Changed(ByVal xOldValue As Object)
    ''' <summary>
    ''' Char_Timeout is signed, unlike Recv_Tmo, so it is read with DirectCast and cannot represent
    ''' values above 32767.
    ''' </summary>
    Public Property Char_Timeout() As Int16
        Get
            If mdrSource.IsNull("Char_Timeout") = True Then
                Return 0
            Else
                Return DirectCast(mdrSource.Item("Char_Timeout"), Int16)
            End If
        End Get
        Set(ByVal value As Int16)
            Dim xOldValue As Object
            xOldValue = mdrSource.Item("Char_Timeout")
            mdrSource.Item("Char_Timeout") = value
            RaiseEvent Char_Timeout_Changed(xOldValue)
        End Set
    End Property
    Private Event Char_Timeout_Changed(ByVal xOldValue As Object)

    ''' <summary>
    ''' Leaves the source row unassigned. Every property dereferences mdrSource, so a row has to be
    ''' supplied before any property is read or set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' ByRef has no visible effect on the caller because the parameter is only read. The base
    ''' class's parameterless constructor still runs implicitly before SourceRow is assigned.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        ' The row is handed over through the base class's SourceRow member rather than by setting
        ' mdrSource directly.
        SourceRow = xdr
    End Sub

    ''' <summary>
    ''' Only raises SerialInfo_SetDataSource, so the work depends on attached handlers, and with
    ''' none attached the call does nothing.
    ''' </summary>
    Public Sub SetDataSource()
        RaiseEvent SerialInfo_SetDataSource()
    End Sub

    ''' <summary>
    ''' Only raises SerialInfo_GetDataSource, so as with SetDataSource, nothing happens unless a
    ''' handler is attached.
    ''' </summary>
    Public Sub GetDataSource()
        RaiseEvent SerialInfo_GetDataSource()
    End Sub
End Class
