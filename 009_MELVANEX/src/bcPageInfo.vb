''' <summary>
''' Entity over one page_info row. A page with a blank Page_typeof is flat (one row, a column per
''' register); otherwise it is a grid of the defined type it names.
''' </summary>
Public Class bcPageInfo
    Inherits cNStepEntity

    Public Sub New()
    End Sub

    Public Sub New(ByRef xdr As DataRow)
        SourceRow = xdr
    End Sub

    Public ReadOnly Property Page_Name() As String
        Get
            Return If(mdrSource.IsNull("Page_Name"), "", CStr(mdrSource("Page_Name")))
        End Get
    End Property

    ''' <summary>
    ''' A NULL Page_typeof reads as "".
    ''' </summary>
    Public ReadOnly Property Page_TypeOf() As String
        Get
            Return If(mdrSource.IsNull("Page_typeof"), "", CStr(mdrSource("Page_typeof")))
        End Get
    End Property

    Public ReadOnly Property IsDefinedType() As Boolean
        Get
            Return Page_TypeOf.Trim <> ""
        End Get
    End Property

End Class
