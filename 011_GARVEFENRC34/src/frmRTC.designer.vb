<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRTC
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
        Me.components = New System.ComponentModel.Container()
        Me.btnWrTime = New System.Windows.Forms.Button()
        Me.btnSync = New System.Windows.Forms.Button()
        Me.dtModule = New System.Windows.Forms.DateTimePicker()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtComputer = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.statusStrip = New System.Windows.Forms.StatusStrip()
        Me.tlsLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tmrShowSt = New System.Windows.Forms.Timer(Me.components)
        Me.tmrOneSec = New System.Windows.Forms.Timer(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.statusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnWrTime
        '
        Me.btnWrTime.Location = New System.Drawing.Point(161, 96)
        Me.btnWrTime.Name = "btnWrTime"
        Me.btnWrTime.Size = New System.Drawing.Size(75, 23)
        Me.btnWrTime.TabIndex = 13
        Me.btnWrTime.Text = "Write"
        Me.btnWrTime.UseVisualStyleBackColor = True
        '
        'btnSync
        '
        Me.btnSync.Location = New System.Drawing.Point(53, 96)
        Me.btnSync.Name = "btnSync"
        Me.btnSync.Size = New System.Drawing.Size(75, 23)
        Me.btnSync.TabIndex = 12
        Me.btnSync.Text = "Sync."
        Me.btnSync.UseVisualStyleBackColor = True
        '
        'dtModule
        '
        Me.dtModule.CustomFormat = "yyyy/MM/dd HH:mm:ss"
        Me.dtModule.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtModule.Location = New System.Drawing.Point(126, 55)
        Me.dtModule.MaxDate = New Date(3000, 12, 31, 0, 0, 0, 0)
        Me.dtModule.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtModule.Name = "dtModule"
        Me.dtModule.Size = New System.Drawing.Size(148, 20)
        Me.dtModule.TabIndex = 11
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(248, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(38, 32)
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Module's time"
        '
        'dtComputer
        '
        Me.dtComputer.CustomFormat = "yyyy/MM/dd HH:mm:ss"
        Me.dtComputer.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtComputer.Location = New System.Drawing.Point(126, 12)
        Me.dtComputer.MaxDate = New Date(2050, 12, 31, 0, 0, 0, 0)
        Me.dtComputer.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtComputer.Name = "dtComputer"
        Me.dtComputer.Size = New System.Drawing.Size(148, 20)
        Me.dtComputer.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Computer's time"
        '
        'statusStrip
        '
        Me.statusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsLabel})
        Me.statusStrip.Location = New System.Drawing.Point(0, 145)
        Me.statusStrip.Name = "statusStrip"
        Me.statusStrip.Size = New System.Drawing.Size(307, 22)
        Me.statusStrip.SizingGrip = False
        Me.statusStrip.Stretch = False
        Me.statusStrip.TabIndex = 346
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
        'tmrOneSec
        '
        Me.tmrOneSec.Interval = 1000
        '
        'frmRTC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(307, 167)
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
        Me.Name = "frmRTC"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "RTC"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.statusStrip.ResumeLayout(False)
        Me.statusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnWrTime As System.Windows.Forms.Button
    Friend WithEvents btnSync As System.Windows.Forms.Button
    Friend WithEvents dtModule As System.Windows.Forms.DateTimePicker
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtComputer As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents statusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents tlsLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tmrShowSt As System.Windows.Forms.Timer
    Friend WithEvents tmrOneSec As System.Windows.Forms.Timer
End Class
