<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModemForm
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
        Me.grpAccessPoint = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtAccessPoint = New System.Windows.Forms.TextBox()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtScript = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.btnStartCmd = New System.Windows.Forms.Button()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.picModem = New System.Windows.Forms.PictureBox()
        Me.picStGPRS = New System.Windows.Forms.PictureBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.picStServ = New System.Windows.Forms.PictureBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.picStUp = New System.Windows.Forms.PictureBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.txtCmdResp = New System.Windows.Forms.TextBox()
        Me.cbxCommand = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.svRec = New System.Windows.Forms.SaveFileDialog()
        Me.txtNTPServer = New System.Windows.Forms.TextBox()
        Me.lbNTP = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grpAccessPoint.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.picModem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStGPRS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStServ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picStUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpAccessPoint
        '
        Me.grpAccessPoint.Controls.Add(Me.Label25)
        Me.grpAccessPoint.Controls.Add(Me.txtPassword)
        Me.grpAccessPoint.Controls.Add(Me.txtAccessPoint)
        Me.grpAccessPoint.Controls.Add(Me.txtUser)
        Me.grpAccessPoint.Controls.Add(Me.Label26)
        Me.grpAccessPoint.Controls.Add(Me.Label27)
        Me.grpAccessPoint.Location = New System.Drawing.Point(12, 12)
        Me.grpAccessPoint.Name = "grpAccessPoint"
        Me.grpAccessPoint.Size = New System.Drawing.Size(455, 76)
        Me.grpAccessPoint.TabIndex = 7
        Me.grpAccessPoint.TabStop = False
        Me.grpAccessPoint.Text = "Access Point Name (APN)"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 22)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(69, 13)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "Access Point"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(299, 45)
        Me.txtPassword.MaxLength = 15
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(133, 20)
        Me.txtPassword.TabIndex = 5
        '
        'txtAccessPoint
        '
        Me.txtAccessPoint.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtAccessPoint.Location = New System.Drawing.Point(92, 19)
        Me.txtAccessPoint.MaxLength = 31
        Me.txtAccessPoint.Name = "txtAccessPoint"
        Me.txtAccessPoint.Size = New System.Drawing.Size(188, 20)
        Me.txtAccessPoint.TabIndex = 0
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(92, 45)
        Me.txtUser.MaxLength = 15
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(114, 20)
        Me.txtUser.TabIndex = 4
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 45)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(60, 13)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "User Name"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(227, 48)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(53, 13)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "Password"
        '
        'txtScript
        '
        Me.txtScript.Location = New System.Drawing.Point(104, 94)
        Me.txtScript.MaxLength = 31
        Me.txtScript.Name = "txtScript"
        Me.txtScript.Size = New System.Drawing.Size(134, 20)
        Me.txtScript.TabIndex = 9
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(22, 97)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(34, 13)
        Me.Label31.TabIndex = 8
        Me.Label31.Text = "Script"
        '
        'btnStartCmd
        '
        Me.btnStartCmd.Location = New System.Drawing.Point(344, 146)
        Me.btnStartCmd.Name = "btnStartCmd"
        Me.btnStartCmd.Size = New System.Drawing.Size(114, 23)
        Me.btnStartCmd.TabIndex = 26
        Me.btnStartCmd.Text = "Start Command"
        Me.btnStartCmd.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.picModem)
        Me.GroupBox5.Controls.Add(Me.picStGPRS)
        Me.GroupBox5.Controls.Add(Me.Label41)
        Me.GroupBox5.Controls.Add(Me.picStServ)
        Me.GroupBox5.Controls.Add(Me.Label40)
        Me.GroupBox5.Controls.Add(Me.picStUp)
        Me.GroupBox5.Controls.Add(Me.Label39)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 173)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(132, 184)
        Me.GroupBox5.TabIndex = 27
        Me.GroupBox5.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(37, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Turn On Modem"
        '
        'picModem
        '
        Me.picModem.Location = New System.Drawing.Point(8, 14)
        Me.picModem.Name = "picModem"
        Me.picModem.Size = New System.Drawing.Size(28, 27)
        Me.picModem.TabIndex = 24
        Me.picModem.TabStop = False
        '
        'picStGPRS
        '
        Me.picStGPRS.Location = New System.Drawing.Point(8, 54)
        Me.picStGPRS.Name = "picStGPRS"
        Me.picStGPRS.Size = New System.Drawing.Size(28, 28)
        Me.picStGPRS.TabIndex = 18
        Me.picStGPRS.TabStop = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(37, 144)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(81, 13)
        Me.Label41.TabIndex = 23
        Me.Label41.Text = "Response Data"
        '
        'picStServ
        '
        Me.picStServ.Location = New System.Drawing.Point(8, 98)
        Me.picStServ.Name = "picStServ"
        Me.picStServ.Size = New System.Drawing.Size(28, 28)
        Me.picStServ.TabIndex = 19
        Me.picStServ.TabStop = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(37, 104)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(81, 13)
        Me.Label40.TabIndex = 22
        Me.Label40.Text = "Connect Server"
        '
        'picStUp
        '
        Me.picStUp.Location = New System.Drawing.Point(8, 138)
        Me.picStUp.Name = "picStUp"
        Me.picStUp.Size = New System.Drawing.Size(28, 28)
        Me.picStUp.TabIndex = 20
        Me.picStUp.TabStop = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(37, 61)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(80, 13)
        Me.Label39.TabIndex = 21
        Me.Label39.Text = "Connect GPRS"
        '
        'txtCmdResp
        '
        Me.txtCmdResp.Location = New System.Drawing.Point(150, 180)
        Me.txtCmdResp.Multiline = True
        Me.txtCmdResp.Name = "txtCmdResp"
        Me.txtCmdResp.ReadOnly = True
        Me.txtCmdResp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCmdResp.Size = New System.Drawing.Size(317, 176)
        Me.txtCmdResp.TabIndex = 28
        '
        'cbxCommand
        '
        Me.cbxCommand.FormattingEnabled = True
        Me.cbxCommand.Items.AddRange(New Object() {"Set up modem", "Synchronize current time", "Download config file from server", "Upload config file to server", "Upload log file to server"})
        Me.cbxCommand.Location = New System.Drawing.Point(104, 146)
        Me.cbxCommand.MaxDropDownItems = 10
        Me.cbxCommand.Name = "cbxCommand"
        Me.cbxCommand.Size = New System.Drawing.Size(221, 21)
        Me.cbxCommand.TabIndex = 29
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(22, 149)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(54, 13)
        Me.Label37.TabIndex = 30
        Me.Label37.Text = "Command"
        '
        'txtNTPServer
        '
        Me.txtNTPServer.Location = New System.Drawing.Point(104, 120)
        Me.txtNTPServer.MaxLength = 31
        Me.txtNTPServer.Name = "txtNTPServer"
        Me.txtNTPServer.Size = New System.Drawing.Size(188, 20)
        Me.txtNTPServer.TabIndex = 32
        '
        'lbNTP
        '
        Me.lbNTP.AutoSize = True
        Me.lbNTP.Location = New System.Drawing.Point(22, 123)
        Me.lbNTP.Name = "lbNTP"
        Me.lbNTP.Size = New System.Drawing.Size(63, 13)
        Me.lbNTP.TabIndex = 31
        Me.lbNTP.Text = "NTP Server"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(298, 123)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(145, 13)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "(It's used to synchronize time)"
        '
        'ModemForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(479, 370)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNTPServer)
        Me.Controls.Add(Me.lbNTP)
        Me.Controls.Add(Me.txtScript)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.cbxCommand)
        Me.Controls.Add(Me.txtCmdResp)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.btnStartCmd)
        Me.Controls.Add(Me.grpAccessPoint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ModemForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Modem"
        Me.grpAccessPoint.ResumeLayout(False)
        Me.grpAccessPoint.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.picModem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStGPRS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStServ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpAccessPoint As System.Windows.Forms.GroupBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtAccessPoint As System.Windows.Forms.TextBox
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtScript As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents btnStartCmd As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents picModem As System.Windows.Forms.PictureBox
    Friend WithEvents picStGPRS As System.Windows.Forms.PictureBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents picStServ As System.Windows.Forms.PictureBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents picStUp As System.Windows.Forms.PictureBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents txtCmdResp As System.Windows.Forms.TextBox
    Friend WithEvents cbxCommand As System.Windows.Forms.ComboBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents svRec As System.Windows.Forms.SaveFileDialog
    Friend WithEvents txtNTPServer As System.Windows.Forms.TextBox
    Friend WithEvents lbNTP As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
