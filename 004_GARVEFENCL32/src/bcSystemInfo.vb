' Two classes wrap a single DataRow each: one holds device identity fields, the other one tag or
' register entry. Every property reads a named column from mdrSource, the row inherited from
' cNStepEntity, turning DBNull into "" or 0. Every setter writes straight to the row and then
' raises a private per-column event carrying the raw previous value. A row has to be attached, as
' the DataRow constructor does through SourceRow, before any property is used; the parameterless
' constructor leaves this to the caller.
Imports MELVANEX
#Region "bcSystemInfo"
Public Class bcSystemInfo
    Inherits cNStepEntity
#Region "Constructor"
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Attaches the row through the inherited SourceRow property; every getter and setter below
    ''' goes through mdrSource, so they assume this attachment has already happened.
    ''' </summary>
    Public Sub New(ByRef xdr As DataRow)
        SourceRow = xdr
    End Sub
#End Region
    Public Property Model_Name() As String
        Get
            ' The null check must come first, because DirectCast of DBNull to String throws
            ' InvalidCastException; a missing value therefore reads as "".
            If mdrSource.IsNull("Model_Name") Then
                Model_Name = ""
            Else
                Model_Name = DirectCast(mdrSource("Model_Name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            ' The old value is captured as a raw Object before it is overwritten, so it may be
            ' DBNull. The setter does not compare old and new, so the event fires even when the
            ' same value is written again.
            Dim vOldValue = mdrSource("Model_Name")
            mdrSource("Model_Name") = Value
            RaiseEvent Model_Name_Changed(vOldValue)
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
            Dim vOldValue = mdrSource("FW_Version")
            mdrSource("FW_Version") = Value
            RaiseEvent FW_Version_Changed(vOldValue)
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
            Dim vOldValue = mdrSource("HW_Version")
            mdrSource("HW_Version") = Value
            RaiseEvent HW_Version_Changed(vOldValue)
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
            Dim vOldValue = mdrSource("Serial_Number")
            mdrSource("Serial_Number") = Value
            RaiseEvent Serial_Number_Changed(vOldValue)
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
            Dim vOldValue = mdrSource("MAC_Address")
            mdrSource("MAC_Address") = Value
            RaiseEvent MAC_Address_Changed(vOldValue)
        End Set
    End Property
    Public Property Check_Sum() As UShort
        Get
            If mdrSource.IsNull("Check_Sum") Then
                Check_Sum = 0
            Else
                ' Unlike the string getters, this uses implicit late-bound conversion instead of
                ' DirectCast. An Integer column holding 500 reads as 500, but 70000 is outside the
                ' UShort range of 0 to 65535 and throws OverflowException.
                Check_Sum = mdrSource("Check_Sum")
            End If
        End Get
        Set(ByVal Value As UShort)
            Dim vOldValue = mdrSource("Check_Sum")
            mdrSource("Check_Sum") = Value
            RaiseEvent Check_Sum_Changed(vOldValue)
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
            Dim vOldValue = mdrSource("Module_Name")
            mdrSource("Module_Name") = Value
            RaiseEvent Module_Name_Changed(vOldValue)
        End Set
    End Property
    ''' <summary>
    ''' These events are Private, so only handlers declared inside this class can receive them; each
    ''' carries the column's prior content.
    ''' </summary>
    Private Event Model_Name_Changed(ByVal xOldValue As Object)
    Private Event FW_Version_Changed(ByVal xOldValue As Object)
    Private Event HW_Version_Changed(ByVal xOldValue As Object)
    Private Event Serial_Number_Changed(ByVal xOldValue As Object)
    Private Event MAC_Address_Changed(ByVal xOldValue As Object)
    Private Event Check_Sum_Changed(ByVal xOldValue As Object)
    Private Event Module_Name_Changed(ByVal xOldValue As Object)
End Class
#End Region
#Region "bcTagInfo"
''' <summary>
''' Has the same row-backed pattern as bcSystemInfo, applied to a single tag entry with a register
''' name, numeric value, name, control code and data type.
''' </summary>
Public Class bcTagInfo
    Inherits cNStepEntity
#Region "Constructor"
    Public Sub New()
    End Sub
    Public Sub New(ByRef xdr As DataRow)
        SourceRow = xdr
    End Sub
#End Region
    Public Property Reg_name() As String
        Get
            If mdrSource.IsNull("Reg_name") Then
                Reg_name = ""
            Else
                Reg_name = DirectCast(mdrSource("Reg_name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim vOldValue = mdrSource("Reg_name")
            mdrSource("Reg_name") = Value
            RaiseEvent Reg_name_Changed(vOldValue)
        End Set
    End Property
    ''' <summary>
    ''' Visual Basic names are case-insensitive. In the getter, assigning to value sets the
    ''' property's return value; in the setter, Value refers to the incoming parameter.
    ''' </summary>
    Public Property value() As UInt32
        Get
            If mdrSource.IsNull("value") Then
                value = 0
            Else
                ' This uses implicit conversion to UInt32, so a negative stored number such as -1
                ' throws OverflowException instead of wrapping around.
                value = mdrSource("value")
            End If
        End Get
        Set(ByVal Value As UInt32)
            Dim vOldValue = mdrSource("value")
            mdrSource("value") = Value
            RaiseEvent value_Changed(vOldValue)
        End Set
    End Property
    Public Property name() As String
        Get
            If mdrSource.IsNull("name") Then
                name = ""
            Else
                name = DirectCast(mdrSource("name"), String)
            End If
        End Get
        Set(ByVal Value As String)
            Dim vOldValue = mdrSource("name")
            mdrSource("name") = Value
            RaiseEvent name_Changed(vOldValue)
        End Set
    End Property
    Public Property ctrl() As Short
        Get
            If mdrSource.IsNull("ctrl") Then
                ctrl = 0
            Else
                ' DirectCast to Short needs the boxed value to be exactly Int16. An Int32 column
                ' holding 3 would throw InvalidCastException here, unlike the converting getter
                ' for value.
                ctrl = DirectCast(mdrSource("ctrl"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim vOldValue = mdrSource("ctrl")
            mdrSource("ctrl") = Value
            RaiseEvent ctrl_Changed(vOldValue)
        End Set
    End Property
    Public Property data_type() As Short
        Get
            If mdrSource.IsNull("data_type") Then
                data_type = 0
            Else
                ' This has the same exact-type requirement as ctrl: data_type only reads back if
                ' the column stores Int16.
                data_type = DirectCast(mdrSource("data_type"), Short)
            End If
        End Get
        Set(ByVal Value As Short)
            Dim vOldValue = mdrSource("data_type")
            mdrSource("data_type") = Value
            RaiseEvent data_type_Changed(vOldValue)
        End Set
    End Property
    Private Event Reg_name_Changed(ByVal xOldValue As Object)
    Private Event value_Changed(ByVal xOldValue As Object)
    Private Event name_Changed(ByVal xOldValue As Object)
    Private Event ctrl_Changed(ByVal xOldValue As Object)
    Private Event data_type_Changed(ByVal xOldValue As Object)
End Class
#End Region
