' Releases the form's designer-created components on explicit disposal, then passes disposal to
' the base Form.
Imports MELVANEX

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#If False Then ' Repeats of members that 003's MainForm files hold in full, which are built.
    Private mProtocol As New MELVANEX.ZaldedorProtocol
    Private Format_Point() As String = {"F0", "F1", "F2", "F3"}
    Private mClientCnt As Integer = 0
    Private InitialFileHelp As String = "CL29 Utility.pdf"

    Public Property CL29 As CL29

    Public Sub New()
        InitializeComponent()
    End Sub
#End If

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Skipped when called from finalization or when no component container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so base Form cleanup still runs if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
