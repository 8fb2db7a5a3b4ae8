''' <summary>
''' Exposes one DataRow of device information as typed properties. Each getter reads a named column
''' from the inherited mdrSource row and substitutes an empty string or zero when the cell is
''' DBNull. Each setter writes the new value into the row and then raises a per-column changed event
''' carrying the cell's previous contents. The class holds no data of its own, so every read and
''' write goes straight through the row that must be in place first.
''' </summary>
Public Class bcSystemInfo
    Inherits MELVANEX.cNStepEntity


    ''' <summary>
    ''' Assigns no row here, so SourceRow must be set before any property is read or written.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByRef xdr As DataRow)
        ' Hands the row to the inherited SourceRow member. Every property below reads and writes
        ' through mdrSource.
        SourceRow = xdr
    End Sub

    Public Property Model_Name() As String
        Get
            ' DBNull is mapped to an empty string, so callers cannot tell a missing value from an
            ' empty one.
            If mdrSource.IsNull("Model_Name") Then
                Model_Name = ""
            Else
                ' DirectCast needs the cell to hold a String exactly. A column of any other type
                ' throws InvalidCastException instead of being converted.
                Model_Name = DirectCast(mdrSource("Model_Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldVal As Object
            ' The old cell is captured before it is overwritten, so the event receives it as an
            ' Object, which may be DBNull.Value.
            xOldVal = mdrSource("Model_Name")
            mdrSource("Model_Name") = Value
            ' The event fires only after the row already holds the new value.
            RaiseEvent Model_Name_Changed(xOldVal)
        End Set
    End Property

    Public Property FW_Version() As String
        Get
            If mdrSource.IsNull("FW_Version") Then
                FW_Version = ""
            Else
                FW_Version = DirectCast(mdrSource("FW_Version"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldVal As Object
            xOldVal = mdrSource("FW_Version")
            mdrSource("FW_Version") = Value
            RaiseEvent FW_Version_Changed(xOldVal)
        End Set
    End Property

    Public Property HW_Version() As String
        Get
            If mdrSource.IsNull("HW_Version") Then
                HW_Version = ""
            Else
                HW_Version = DirectCast(mdrSource("HW_Version"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldVal As Object
            xOldVal = mdrSource("HW_Version")
            mdrSource("HW_Version") = Value
            RaiseEvent HW_Version_Changed(xOldVal)
        End Set
    End Property

    Public Property Serial_Number() As String
        Get
            If mdrSource.IsNull("Serial_Number") Then
                Serial_Number = ""
            Else
                Serial_Number = DirectCast(mdrSource("Serial_Number"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldVal As Object
            xOldVal = mdrSource("Serial_Number")
            mdrSource("Serial_Number") = Value
            RaiseEvent Serial_Number_Changed(xOldVal)
        End Set
    End Property

    Public Property MAC_Address() As String
        Get
            If mdrSource.IsNull("MAC_Address") Then
                MAC_Address = ""
            Else
                MAC_Address = DirectCast(mdrSource("MAC_Address"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldVal As Object
            xOldVal = mdrSource("MAC_Address")
            mdrSource("MAC_Address") = Value
            RaiseEvent MAC_Address_Changed(xOldVal)
        End Set
    End Property

    Public Property Check_Sum() As UShort
        Get
            If mdrSource.IsNull("Check_Sum") Then
                ' Null reads as 0, the same as a stored zero.
                Check_Sum = 0
            Else
                ' CUShort converts rather than casts, so numeric columns of other types are
                ' accepted. A Decimal 12.5 rounds to 12 under banker's rounding, while 70000 or a
                ' negative value throws OverflowException.
                Check_Sum = CUShort(mdrSource("Check_Sum"))
            End If
        End Get
        Set(ByVal Value As UShort)
            Dim xOldVal As Object
            xOldVal = mdrSource("Check_Sum")
            ' The DataRow converts the UShort to the column's declared type when it is stored.
            mdrSource("Check_Sum") = Value
            RaiseEvent Check_Sum_Changed(xOldVal)
        End Set
    End Property

    Public Property Module_Name() As String
        Get
            If mdrSource.IsNull("Module_Name") Then
                Module_Name = ""
            Else
                Module_Name = DirectCast(mdrSource("Module_Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim xOldVal As Object
            xOldVal = mdrSource("Module_Name")
            mdrSource("Module_Name") = Value
            RaiseEvent Module_Name_Changed(xOldVal)
        End Set
    End Property

    Public Property Modem_Status() As Int16
        Get
            If mdrSource.IsNull("Modem_Status") Then
                Modem_Status = 0
            Else
                ' Unlike Check_Sum, DirectCast to Short requires an Int16 column. A boxed Integer
                ' such as 3 throws even though it fits.
                Modem_Status = DirectCast(mdrSource("Modem_Status"), Short)
            End If
        End Get
        Set(ByVal Value As Int16)
            Dim xOldVal As Object
            xOldVal = mdrSource("Modem_Status")
            mdrSource("Modem_Status") = Value
            RaiseEvent Modem_Status_Changed(xOldVal)
        End Set
    End Property

    Public Property Record_Status() As Int16
        Get
            If mdrSource.IsNull("Record_Status") Then
                Record_Status = 0
            Else
                ' Uses the same exact-type rule as Modem_Status, with null reading as 0.
                Record_Status = DirectCast(mdrSource("Record_Status"), Short)
            End If
        End Get
        Set(ByVal Value As Int16)
            Dim xOldVal As Object
            xOldVal = mdrSource("Record_Status")
            mdrSource("Record_Status") = Value
            RaiseEvent Record_Status_Changed(xOldVal)
        End Set
    End Property

#Region " Events "

    ''' <summary>
    ''' These events are Private, so only handlers inside this class can receive them. Each one is
    ''' given the value the cell held before the set.
    ''' </summary>
    Private Event Model_Name_Changed(ByVal xOldValue As Object)
    Private Event FW_Version_Changed(ByVal xOldValue As Object)
    Private Event HW_Version_Changed(ByVal xOldValue As Object)
    Private Event Serial_Number_Changed(ByVal xOldValue As Object)
    Private Event MAC_Address_Changed(ByVal xOldValue As Object)
    Private Event Check_Sum_Changed(ByVal xOldValue As Object)
    Private Event Module_Name_Changed(ByVal xOldValue As Object)
    Private Event Modem_Status_Changed(ByVal xOldValue As Object)
    Private Event Record_Status_Changed(ByVal xOldValue As Object)


#End Region

End Class
