' Part of the main form, holding a shared read-only program name and a CL29 field.
Imports GARVEFEN.CL29.Protocol
Imports GARVEFEN.MODEM
Imports MELVANEX
Imports MELVANEX.Common
Imports Security

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Public Shared ReadOnly ProgramName As String = "Zaldedor CL29 Utility"

#Region "Properties"


    ''' <summary>
    ''' WithEvents lets this form's Handles clauses bind to the field's events.
    ''' </summary>
    Private WithEvents mHwConfig As CL29
#End Region


End Class
