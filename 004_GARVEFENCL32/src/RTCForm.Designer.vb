<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RTCForm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtComputer = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.dtModule = New System.Windows.Forms.DateTimePicker
        Me.btnSync = New System.Windows.Forms.Button
        Me.btnWrTime = New System.Windows.Forms.Button
        Me.tmrOneSec = New System.Windows.Forms.Timer(Me.components)
        Me.statusStrip = New System.Windows.Forms.StatusStrip
        Me.tlsLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.tmrShowSt = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.statusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Computer's time"
        '
        'dtComputer
        '
        Me.dtComputer.CustomFormat = "yyyy/MM/dd HH:mm:ss"
        Me.dtComputer.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtComputer.Location = New System.Drawing.Point(123, 20)
        Me.dtComputer.MaxDate = New Date(2050, 12, 31, 0, 0, 0, 0)
        Me.dtComputer.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtComputer.Name = "dtComputer"
        Me.dtComputer.Size = New System.Drawing.Size(148, 20)
        Me.dtComputer.TabIndex = 1
        Me.dtComputer.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Module's time"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(243, 14)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(38, 32)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'dtModule
        '
        Me.dtModule.CustomFormat = "yyyy/MM/dd HH:mm:ss"
        Me.dtModule.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtModule.Location = New System.Drawing.Point(123, 63)
        Me.dtModule.MaxDate = New Date(3000, 12, 31, 0, 0, 0, 0)
        Me.dtModule.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtModule.Name = "dtModule"
        Me.dtModule.Size = New System.Drawing.Size(148, 20)
        Me.dtModule.TabIndex = 4
        Me.dtModule.TabStop = False
        '
        'btnSync
        '
        Me.btnSync.Location = New System.Drawing.Point(50, 104)
        Me.btnSync.Name = "btnSync"
        Me.btnSync.Size = New System.Drawing.Size(75, 23)
        Me.btnSync.TabIndex = 5
        Me.btnSync.Text = "Sync."
        Me.btnSync.UseVisualStyleBackColor = True
        '
        'btnWrTime
        '
        Me.btnWrTime.Location = New System.Drawing.Point(158, 104)
        Me.btnWrTime.Name = "btnWrTime"
        Me.btnWrTime.Size = New System.Drawing.Size(75, 23)
        Me.btnWrTime.TabIndex = 6
        Me.btnWrTime.Text = "Write"
        Me.btnWrTime.UseVisualStyleBackColor = True
        '
        'tmrOneSec
        '
        Me.tmrOneSec.Interval = 1000
        '
        'statusStrip
        '
        Me.statusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsLabel})
        Me.statusStrip.Location = New System.Drawing.Point(0, 145)
        Me.statusStrip.Name = "statusStrip"
        Me.statusStrip.Size = New System.Drawing.Size(295, 22)
        Me.statusStrip.SizingGrip = False
        Me.statusStrip.Stretch = False
        Me.statusStrip.TabIndex = 345
        Me.statusStrip.Text = "StatusStrip1"
        '
        'tlsLabel
        '
        Me.tlsLabel.Name = "tlsLabel"
        Me.tlsLabel.Size = New System.Drawing.Size(85, 17)
        Me.tlsLabel.Text = "00000000000    "
        '
        'tmrShowSt
        '
        Me.tmrShowSt.Interval = 3000
        '
        'RTCForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(295, 167)
        Me.Controls.Add(Me.statusStrip)
        Me.Controls.Add(Me.btnWrTime)
        Me.Controls.Add(Me.btnSync)
        Me.Controls.Add(Me.dtModule)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtComputer)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RTCForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "RTC"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.statusStrip.ResumeLayout(False)
        Me.statusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtComputer As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents dtModule As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnSync As System.Windows.Forms.Button
    Friend WithEvents btnWrTime As System.Windows.Forms.Button
    Friend WithEvents tmrOneSec As System.Windows.Forms.Timer
    Friend WithEvents statusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents tlsLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tmrShowSt As System.Windows.Forms.Timer
End Class
