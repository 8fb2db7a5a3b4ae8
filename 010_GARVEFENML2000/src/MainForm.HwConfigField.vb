' Gives the main form an ML2000 field whose events form methods can handle.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region ""
    ''' <summary>
    ''' WithEvents lets Handles clauses bind here; reassigning the field moves those handlers.
    ''' </summary>
    Dim WithEvents mHwConfig As ML2000
#End Region
#Region "Event deligation"

#End Region
End Class
