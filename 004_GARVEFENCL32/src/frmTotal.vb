''' <summary>
''' Asks for a new totalizer value of one digital input. The value is entered as the Monitor tab
''' shows it, the pulse count times the input's multiply factor; total gives the pulse count that
''' the caller writes to the module with WTOT.
''' </summary>
Public Class frmTotal

#Region "Members"
    Private mMultiply As Single
    Private mTotal As UInt32
#End Region

#Region "Constructor"
    ''' <summary>
    ''' xCh is the input index (0 or 1), xValue the total now shown and xType the totalizer data
    ''' type (0 UInt32, 1 Single, 2 Double); a UInt32 total is shown without decimals.
    ''' </summary>
    Public Sub New(ByVal xCh As Integer, ByVal xMultiply As Single, ByVal xValue As Decimal, ByVal xType As Byte)
        InitializeComponent()
        mMultiply = xMultiply
        Me.Text = "Total " & (xCh + 1).ToString
        If xType = 0 Then
            txtTotal.Text = Decimal.Truncate(xValue).ToString
        Else
            txtTotal.Text = xValue.ToString
        End If
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' The pulse count for the entered value, valid after the dialog returned OK.
    ''' </summary>
    Public ReadOnly Property total As UInt32
        Get
            Return mTotal
        End Get
    End Property
#End Region

#Region "Events"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim lValue As Decimal
        If Not Decimal.TryParse(txtTotal.Text, lValue) Then
            MessageBox.Show("Please put number only", "Utility")
            Return
        End If
        ' A multiply factor of 0 would make every value 0 pulses, so the value is taken as pulses.
        If mMultiply > 0 Then lValue = lValue / CDec(mMultiply)
        lValue = Math.Round(lValue)
        If lValue < 0 OrElse lValue > UInt32.MaxValue Then
            MessageBox.Show("Total is over range", "Utility")
            Return
        End If
        mTotal = CUInt(lValue)
        Me.DialogResult = DialogResult.OK
    End Sub
#End Region

End Class
