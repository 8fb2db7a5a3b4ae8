' Presents one DataRow as a typed record holding a register name plus four Zero and four Span
' single values, on top of the inherited cNStepEntity. The constructor hands the row to SourceRow,
' and each property then reads and writes the mdrSource row directly. Getters turn database nulls
' into "" or 0. Setters store the new value, then raise a private event carrying the column's
' previous value.
Option Strict Off

Public Class bcHiVolt
  Inherits MELVANEX.cNStepEntity

  Public Sub New()

    MyBase.New()

  End Sub

  ''' <summary>
  ''' The base parameterless constructor still runs implicitly before SourceRow is assigned; ByRef
  ''' would let this call replace the caller's variable, which it does not do here.
  ''' </summary>
  Public Sub New(ByRef xdr As System.Data.DataRow)

    SourceRow = xdr

  End Sub


  Public Property Reg_name() As String

    Get

      ' A null column reads as an empty string, so callers cannot tell null from an empty name; a
      ' non-null value must already be a String or DirectCast throws.
      Return If(mdrSource.IsNull("Reg_name"), "", DirectCast(mdrSource("Reg_name"), String))


    End Get

    Set(ByVal Value As String)

      ' Read before the assignment so the event gets the prior value, which may be DBNull.Value
      ' rather than a string.
      Dim xOldvalue As Object = mdrSource("Reg_name")

      mdrSource("Reg_name") = Value

      RaiseEvent Reg_name_Changed(xOldvalue)

    End Set  'value

  End Property

  Public Property Zero1() As Single

    Get

      ' DirectCast needs the column to hold a boxed Single exactly; a stored Double throws
      ' InvalidCastException, while null yields 0.
      Return If(mdrSource.IsNull("Zero1"), 0, DirectCast(mdrSource("Zero1"), Single))


    End Get

    Set(ByVal Value As Single)

      Dim xOldvalue As Object = mdrSource("Zero1")

      mdrSource("Zero1") = Value

      RaiseEvent Zero1_Changed(xOldvalue)

    End Set  'value

  End Property

  Public Property Zero2() As Single

    Get

      Return If(mdrSource.IsNull("Zero2"), 0, DirectCast(mdrSource("Zero2"), Single))


    End Get

    Set(ByVal Value As Single)

      Dim xOldvalue As Object = mdrSource("Zero2")

      mdrSource("Zero2") = Value

      RaiseEvent Zero2_Changed(xOldvalue)

    End Set  'value

  End Property

  Public Property Zero3() As Single

    Get

      Return If(mdrSource.IsNull("Zero3"), 0, DirectCast(mdrSource("Zero3"), Single))


    End Get

    Set(ByVal Value As Single)

      Dim xOldvalue As Object = mdrSource("Zero3")

      mdrSource("Zero3") = Value

      RaiseEvent Zero3_Changed(xOldvalue)

    End Set  'value

  End Property

  Public Property Zero4() As Single

    Get

      Return If(mdrSource.IsNull("Zero4"), 0, DirectCast(mdrSource("Zero4"), Single))


    End Get

    Set(ByVal Value As Single)

      Dim xOldvalue As Object = mdrSource("Zero4")

      mdrSource("Zero4") = Value

      RaiseEvent Zero4_Changed(xOldvalue)

    End Set  'value

  End Property

  Public Property Span1() As Single

    Get

      Return If(mdrSource.IsNull("Span1"), 0, DirectCast(mdrSource("Span1"), Single))


    End Get

    Set(ByVal Value As Single)

      Dim xOldvalue As Object = mdrSource("Span1")

      mdrSource("Span1") = Value

      RaiseEvent Span1_Changed(xOldvalue)

    End Set  'value

  End Property

  Public Property Span2() As Single

    Get

      Return If(mdrSource.IsNull("Span2"), 0, DirectCast(mdrSource("Span2"), Single))


    End Get

    Set(ByVal Value As Single)

      Dim xOldvalue As Object = mdrSource("Span2")

      mdrSource("Span2") = Value

      RaiseEvent Span2_Changed(xOldvalue)

    End Set  'value

  End Property

  Public Property Span3() As Single

    Get

      Return If(mdrSource.IsNull("Span3"), 0, DirectCast(mdrSource("Span3"), Single))


    End Get

    Set(ByVal Value As Single)

      Dim xOldvalue As Object = mdrSource("Span3")

      mdrSource("Span3") = Value

      RaiseEvent Span3_Changed(xOldvalue)

    End Set  'value

  End Property

  Public Property Span4() As Single

    Get

      ' As with the other Zero and Span getters, a null Span4 reads as 0, indistinguishable from a
      ' stored 0.
      Return If(mdrSource.IsNull("Span4"), 0, DirectCast(mdrSource("Span4"), Single))


    End Get

    Set(ByVal Value As Single)

      Dim xOldvalue As Object = mdrSource("Span4")

      mdrSource("Span4") = Value

      RaiseEvent Span4_Changed(xOldvalue)

    End Set  'value

  End Property


  ''' <summary>
  ''' Private events can only be handled inside this class, so outside code cannot subscribe to
  ''' these change notices.
  ''' </summary>
  Private Event Reg_name_Changed(ByVal xOldValue As Object)
  Private Event Zero1_Changed(ByVal xOldValue As Object)
  Private Event Zero2_Changed(ByVal xOldValue As Object)
  Private Event Zero3_Changed(ByVal xOldValue As Object)
  Private Event Zero4_Changed(ByVal xOldValue As Object)
  Private Event Span1_Changed(ByVal xOldValue As Object)
  Private Event Span2_Changed(ByVal xOldValue As Object)
  Private Event Span3_Changed(ByVal xOldValue As Object)
  Private Event Span4_Changed(ByVal xOldValue As Object)

End Class
