''' <summary>
''' Asks for the data type of the two totalizers: 0 UInt32, 1 Single (float), 2 Double, the codes
''' that RCTY reads and WCTY writes.
''' </summary>
Public Class frmDataType

#Region "Members"
    Private mType As Byte
#End Region

#Region "Constructor"
    ''' <summary>
    ''' xType (0 to 2) is the type the module holds now; its button starts checked.
    ''' </summary>
    Public Sub New(ByVal xType As Byte)
        InitializeComponent()
        mType = xType
        Select Case xType
            Case 0
                radUInt32.Checked = True
            Case 1
                radFloat.Checked = True
            Case Else
                radDouble.Checked = True
        End Select
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' The chosen type, valid after the dialog returned OK.
    ''' </summary>
    Public ReadOnly Property type As Byte
        Get
            Return mType
        End Get
    End Property
#End Region

#Region "Events"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If radUInt32.Checked Then
            mType = 0
        ElseIf radFloat.Checked Then
            mType = 1
        Else
            mType = 2
        End If
        Me.DialogResult = DialogResult.OK
    End Sub
#End Region

End Class
