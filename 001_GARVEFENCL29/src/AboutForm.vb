Public Class AboutForm

    ''' <summary>
    ''' The added link spans characters 0 to 15, the whole text, so changing llbWeb.Text needs
    ''' matching bounds.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        llbWeb.Links.Add(0, 15, "www.abc.example")

    End Sub


    Private Sub llbWeb_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llbWeb.LinkClicked
        ' LinkData holds the address added in New.
        System.Diagnostics.Process.Start(e.Link.LinkData.ToString)
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
