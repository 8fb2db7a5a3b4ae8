<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataType
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.grpType = New System.Windows.Forms.GroupBox
        Me.radUInt32 = New System.Windows.Forms.RadioButton
        Me.radFloat = New System.Windows.Forms.RadioButton
        Me.radDouble = New System.Windows.Forms.RadioButton
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.grpType.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpType
        '
        Me.grpType.Controls.Add(Me.radUInt32)
        Me.grpType.Controls.Add(Me.radFloat)
        Me.grpType.Controls.Add(Me.radDouble)
        Me.grpType.Location = New System.Drawing.Point(12, 8)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(228, 96)
        Me.grpType.TabIndex = 0
        Me.grpType.TabStop = False
        Me.grpType.Text = "Totalizer data type"
        '
        'radUInt32
        '
        Me.radUInt32.AutoSize = True
        Me.radUInt32.Location = New System.Drawing.Point(16, 20)
        Me.radUInt32.Name = "radUInt32"
        Me.radUInt32.TabIndex = 0
        Me.radUInt32.Text = "Integer (UInt32)"
        '
        'radFloat
        '
        Me.radFloat.AutoSize = True
        Me.radFloat.Location = New System.Drawing.Point(16, 44)
        Me.radFloat.Name = "radFloat"
        Me.radFloat.TabIndex = 1
        Me.radFloat.Text = "Float"
        '
        'radDouble
        '
        Me.radDouble.AutoSize = True
        Me.radDouble.Location = New System.Drawing.Point(16, 68)
        Me.radDouble.Name = "radDouble"
        Me.radDouble.TabIndex = 2
        Me.radDouble.Text = "Double"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(84, 112)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(165, 112)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'frmDataType
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(252, 147)
        Me.Controls.Add(Me.grpType)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDataType"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Totalizer Data Type"
        Me.grpType.ResumeLayout(False)
        Me.grpType.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpType As System.Windows.Forms.GroupBox
    Friend WithEvents radUInt32 As System.Windows.Forms.RadioButton
    Friend WithEvents radFloat As System.Windows.Forms.RadioButton
    Friend WithEvents radDouble As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
