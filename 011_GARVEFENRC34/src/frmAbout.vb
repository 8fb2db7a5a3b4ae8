' Shows the version, serial number and model name of the RC34 object in an About dialog. Setting
' the RC34 property fills these fields from the system info behind its main display.
Imports MELVANEX

Public Class frmAbout

#Region "Member Variables"

    Private mGarveFen As bpGarveFen
    Private mModelConfig As ModelConfig

#End Region
#Region "Member Properties"
    Private WithEvents mHwConfig As RC34
    Private WithEvents mSystem As bcSystemInfo

#End Region

#Region "Member Add Function"
    Public Function InitData(ByVal xGarvefen As bpGarveFen, ByVal xModelConfig As ModelConfig) As Boolean
        mGarveFen = xGarvefen
        mModelConfig = xModelConfig

        ' Characters 0 to 14 of the label text become the clickable link.
        llbWeb.Links.Add(0, 15, "www.abc.example")

        Return True
    End Function
#End Region

#Region "Property"
    Public Property RC34() As RC34
        Get
            Return mHwConfig

        End Get
        Set(ByVal Value As RC34)
            mHwConfig = Value
            RefreshAllBindingSource()
            GetFromNonBindingData()

            ' mSystem is only set inside GetFromNonBindingData, so this check must run after that
            ' call. Any other model name leaves the label unchanged.
            If mSystem.Model_Name = "RC33" Then
                lbModelName.Text = "RC33"
            ElseIf mSystem.Model_Name = "RC34" Then
                lbModelName.Text = "RC34"
            End If
        End Set
    End Property
#End Region

#Region "Private Sub"

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
    Private Sub RefreshAllBindingSource()
        mHwConfig.MainDisp.BscModemInfo.ResetCurrentItem()
    End Sub

    Private Sub GetFromNonBindingData()
        ' The system info is read from the binding source's DataSource and copied into the text
        ' boxes by hand.
        mSystem = CType(mHwConfig.MainDisp.BscSystemInfo.DataSource, bcSystemInfo)
        txtVersion.Text = mSystem.FW_Version

        txtSerial.Text = mSystem.Serial_Number

    End Sub
#End Region


End Class
