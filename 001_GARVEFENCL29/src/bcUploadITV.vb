Option Explicit On
Option Strict On

Imports MELVANEX

''' <summary>
''' Classe generata in automatico dal modello XML.
''' Implementa l'entity della tabella UploadITV.
''' </summary>
Public Class bcUploadITV
    Inherits cNStepEntity

#Region "NStepEntity"
    ''' <summary>
    ''' Uso normale: oggetto non legato a dei dati.
    ''' </summary>
    Public Sub New()
        ' Do nothing
    End Sub

    ''' <summary>
    ''' Uso per creazione da GetDataReader.
    ''' </summary>
    ''' <param name="xdr"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef xdr As DataRow)
        ' Only the reference is stored. Every property below reads and writes this row, so changes
        ' show in the row's table at once.
        SourceRow = xdr
    End Sub
#End Region

#Region "Column: Reg_name"
    ''' <summary>
    ''' Ritorna e setta il valore della colonna Reg_name
    ''' </summary>
    ''' <value>The property value.</value>
    ''' <returns>The property value.</returns>
    ''' <remarks></remarks>
    Public Property Reg_name() As String
        Set(ByVal value As String)
            ' The old value is read before the overwrite so the event can report it. For a null
            ' column it is DBNull, not "".
            Dim myOldValue As Object = mdrSource.Item("Reg_name")
            mdrSource.Item("Reg_name") = value
            ' The event is raised on every set, even when the new value equals the old one. It is
            ' Private, so only this class can handle it.
            RaiseEvent Reg_name_Changed(myOldValue)
        End Set
        Get
            ' Null is mapped to "", so callers cannot tell a null column from an empty name.
            If mdrSource.IsNull("Reg_name") Then
                Return ""
            Else
                ' DirectCast needs the stored object to be a String. Any other non-null type
                ' throws InvalidCastException.
                Return DirectCast(mdrSource.Item("Reg_name"), String)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Evento generato a seguito della modifica del valore di Reg_name
    ''' </summary>
    ''' <param name="xOldValue">Il valore precedente.</param>
    ''' <remarks></remarks>
    Private Event Reg_name_Changed(ByVal xOldValue As Object)
#End Region

#Region "Column: Start_Minute"
    ''' <summary>
    ''' Ritorna e setta il valore della colonna Start_Minute
    ''' </summary>
    ''' <value>The property value.</value>
    ''' <returns>The property value.</returns>
    ''' <remarks></remarks>
    Public Property Start_Minute() As Short
        Set(ByVal value As Short)
            Dim myOldValue As Object = mdrSource.Item("Start_Minute")
            mdrSource.Item("Start_Minute") = value
            RaiseEvent Start_Minute_Changed(myOldValue)
        End Set
        Get
            ' Null reads as 0, which looks the same as a stored 0 (for example minute 0 or hour
            ' 0).
            If mdrSource.IsNull("Start_Minute") Then
                Return 0
            Else
                ' DirectCast needs the boxed value to be exactly Short. An Integer or Byte column
                ' throws InvalidCastException rather than converting.
                Return DirectCast(mdrSource.Item("Start_Minute"), Short)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Evento generato a seguito della modifica del valore di Start_Minute
    ''' </summary>
    ''' <param name="xOldValue">Il valore precedente.</param>
    ''' <remarks></remarks>
    Private Event Start_Minute_Changed(ByVal xOldValue As Object)
#End Region

#Region "Column: Start_Hour"
    ''' <summary>
    ''' Ritorna e setta il valore della colonna Start_Hour
    ''' </summary>
    ''' <value>The property value.</value>
    ''' <returns>The property value.</returns>
    ''' <remarks></remarks>
    Public Property Start_Hour() As Short
        Set(ByVal value As Short)
            Dim myOldValue As Object = mdrSource.Item("Start_Hour")
            mdrSource.Item("Start_Hour") = value
            RaiseEvent Start_Hour_Changed(myOldValue)
        End Set
        Get
            If mdrSource.IsNull("Start_Hour") Then
                Return 0
            Else
                ' Same rule as Start_Minute: the column must hold Int16 values.
                Return DirectCast(mdrSource.Item("Start_Hour"), Short)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Evento generato a seguito della modifica del valore di Start_Hour
    ''' </summary>
    ''' <param name="xOldValue">Il valore precedente.</param>
    ''' <remarks></remarks>
    Private Event Start_Hour_Changed(ByVal xOldValue As Object)
#End Region

#Region "Column: Stop_Minute"
    ''' <summary>
    ''' Ritorna e setta il valore della colonna Stop_Minute
    ''' </summary>
    ''' <value>The property value.</value>
    ''' <returns>The property value.</returns>
    ''' <remarks></remarks>
    Public Property Stop_Minute() As Short
        Set(ByVal value As Short)
            Dim myOldValue As Object = mdrSource.Item("Stop_Minute")
            mdrSource.Item("Stop_Minute") = value
            RaiseEvent Stop_Minute_Changed(myOldValue)
        End Set
        Get
            If mdrSource.IsNull("Stop_Minute") Then
                Return 0
            Else
                ' Same rule as Start_Minute: the column must hold Int16 values.
                Return DirectCast(mdrSource.Item("Stop_Minute"), Short)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Evento generato a seguito della modifica del valore di Stop_Minute
    ''' </summary>
    ''' <param name="xOldValue">Il valore precedente.</param>
    ''' <remarks></remarks>
    Private Event Stop_Minute_Changed(ByVal xOldValue As Object)
#End Region

#Region "Column: Stop_Hour"
    ''' <summary>
    ''' Ritorna e setta il valore della colonna Stop_Hour
    ''' </summary>
    ''' <value>The property value.</value>
    ''' <returns>The property value.</returns>
    ''' <remarks></remarks>
    Public Property Stop_Hour() As Short
        Set(ByVal value As Short)
            Dim myOldValue As Object = mdrSource.Item("Stop_Hour")
            mdrSource.Item("Stop_Hour") = value
            RaiseEvent Stop_Hour_Changed(myOldValue)
        End Set
        Get
            If mdrSource.IsNull("Stop_Hour") Then
                Return 0
            Else
                ' Same rule as Start_Minute: the column must hold Int16 values.
                Return DirectCast(mdrSource.Item("Stop_Hour"), Short)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Evento generato a seguito della modifica del valore di Stop_Hour
    ''' </summary>
    ''' <param name="xOldValue">Il valore precedente.</param>
    ''' <remarks></remarks>
    Private Event Stop_Hour_Changed(ByVal xOldValue As Object)
#End Region

#Region "Column: Interval"
    ''' <summary>
    ''' Ritorna e setta il valore della colonna Interval
    ''' </summary>
    ''' <value>The property value.</value>
    ''' <returns>The property value.</returns>
    ''' <remarks></remarks>
    Public Property Interval() As UShort
        Set(ByVal value As UShort)
            Dim myOldValue As Object = mdrSource.Item("Interval")
            ' The boxed UShort is handed to the row, so the column type decides whether it is
            ' accepted or converted.
            mdrSource.Item("Interval") = value
            RaiseEvent Interval_Changed(myOldValue)
        End Set
        Get
            ' A null interval reads as 0, the same as a stored 0.
            If mdrSource.IsNull("Interval") Then
                Return 0
            Else
                ' CUShort converts any numeric column type, unlike the Short properties. Values
                ' outside 0 to 65535, such as -1 or 70000, throw OverflowException.
                Return CUShort(mdrSource.Item("Interval"))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Evento generato a seguito della modifica del valore di Interval
    ''' </summary>
    ''' <param name="xOldValue">Il valore precedente.</param>
    ''' <remarks></remarks>
    Private Event Interval_Changed(ByVal xOldValue As Object)
#End Region

#Region "Column: Average"
    ''' <summary>
    ''' Ritorna e setta il valore della colonna Average
    ''' </summary>
    ''' <value>The property value.</value>
    ''' <returns>The property value.</returns>
    ''' <remarks></remarks>
    Public Property Average() As UShort
        Set(ByVal value As UShort)
            Dim myOldValue As Object = mdrSource.Item("Average")
            mdrSource.Item("Average") = value
            RaiseEvent Average_Changed(myOldValue)
        End Set
        Get
            If mdrSource.IsNull("Average") Then
                Return 0
            Else
                ' Same conversion as Interval: out-of-range stored values throw OverflowException.
                Return CUShort(mdrSource.Item("Average"))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Evento generato a seguito della modifica del valore di Average
    ''' </summary>
    ''' <param name="xOldValue">Il valore precedente.</param>
    ''' <remarks></remarks>
    Private Event Average_Changed(ByVal xOldValue As Object)
#End Region
End Class
