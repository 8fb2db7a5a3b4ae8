<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModem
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
        Me.grpAccessPoint = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtAccessPoint = New System.Windows.Forms.TextBox()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cbxCommand = New System.Windows.Forms.ComboBox()
        Me.txtCmdResp = New System.Windows.Forms.TextBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.picStGPRS = New System.Windows.Forms.PictureBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.picStServ = New System.Windows.Forms.PictureBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.picStUp = New System.Windows.Forms.PictureBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.btnStartCmd = New System.Windows.Forms.Button()
        Me.tmrWaitMsg = New System.Windows.Forms.Timer(Me.components)
        Me.btnSetup = New System.Windows.Forms.Button()
        Me.grpAccessPoint.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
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
        Me.grpAccessPoint.Location = New System.Drawing.Point(11, 12)
        Me.grpAccessPoint.Name = "grpAccessPoint"
        Me.grpAccessPoint.Size = New System.Drawing.Size(455, 76)
        Me.grpAccessPoint.TabIndex = 8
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
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(187, 322)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(54, 13)
        Me.Label37.TabIndex = 35
        Me.Label37.Text = "Command"
        Me.Label37.Visible = False
        '
        'cbxCommand
        '
        Me.cbxCommand.FormattingEnabled = True
        Me.cbxCommand.Items.AddRange(New Object() {"Set up modem", "Register device to server", "Synchronise current time", "Download config file from server", "Upload config file to server", "Upload log file to server", "Download firmware file from server"})
        Me.cbxCommand.Location = New System.Drawing.Point(254, 319)
        Me.cbxCommand.MaxDropDownItems = 10
        Me.cbxCommand.Name = "cbxCommand"
        Me.cbxCommand.Size = New System.Drawing.Size(74, 21)
        Me.cbxCommand.TabIndex = 34
        Me.cbxCommand.Visible = False
        '
        'txtCmdResp
        '
        Me.txtCmdResp.Location = New System.Drawing.Point(150, 138)
        Me.txtCmdResp.Multiline = True
        Me.txtCmdResp.Name = "txtCmdResp"
        Me.txtCmdResp.ReadOnly = True
        Me.txtCmdResp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCmdResp.Size = New System.Drawing.Size(317, 176)
        Me.txtCmdResp.TabIndex = 33
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.picStGPRS)
        Me.GroupBox5.Controls.Add(Me.Label41)
        Me.GroupBox5.Controls.Add(Me.picStServ)
        Me.GroupBox5.Controls.Add(Me.Label40)
        Me.GroupBox5.Controls.Add(Me.picStUp)
        Me.GroupBox5.Controls.Add(Me.Label39)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 138)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(132, 177)
        Me.GroupBox5.TabIndex = 32
        Me.GroupBox5.TabStop = False
        '
        'picStGPRS
        '
        Me.picStGPRS.Location = New System.Drawing.Point(8, 34)
        Me.picStGPRS.Name = "picStGPRS"
        Me.picStGPRS.Size = New System.Drawing.Size(28, 28)
        Me.picStGPRS.TabIndex = 18
        Me.picStGPRS.TabStop = False
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(37, 124)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(66, 13)
        Me.Label41.TabIndex = 23
        Me.Label41.Text = "Set APN OK"
        '
        'picStServ
        '
        Me.picStServ.Location = New System.Drawing.Point(8, 78)
        Me.picStServ.Name = "picStServ"
        Me.picStServ.Size = New System.Drawing.Size(28, 28)
        Me.picStServ.TabIndex = 19
        Me.picStServ.TabStop = False
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(37, 84)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(86, 13)
        Me.Label40.TabIndex = 22
        Me.Label40.Text = "Detect SIM Card"
        '
        'picStUp
        '
        Me.picStUp.Location = New System.Drawing.Point(8, 118)
        Me.picStUp.Name = "picStUp"
        Me.picStUp.Size = New System.Drawing.Size(28, 28)
        Me.picStUp.TabIndex = 20
        Me.picStUp.TabStop = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(37, 41)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(59, 13)
        Me.Label39.TabIndex = 21
        Me.Label39.Text = "On Modem"
        '
        'btnStartCmd
        '
        Me.btnStartCmd.Location = New System.Drawing.Point(352, 319)
        Me.btnStartCmd.Name = "btnStartCmd"
        Me.btnStartCmd.Size = New System.Drawing.Size(114, 23)
        Me.btnStartCmd.TabIndex = 31
        Me.btnStartCmd.Text = "Start Command"
        Me.btnStartCmd.UseVisualStyleBackColor = True
        Me.btnStartCmd.Visible = False
        '
        'tmrWaitMsg
        '
        Me.tmrWaitMsg.Interval = 2000
        '
        'btnSetup
        '
        Me.btnSetup.Location = New System.Drawing.Point(177, 97)
        Me.btnSetup.Name = "btnSetup"
        Me.btnSetup.Size = New System.Drawing.Size(114, 23)
        Me.btnSetup.TabIndex = 36
        Me.btnSetup.Text = "Setup Modem"
        Me.btnSetup.UseVisualStyleBackColor = True
        '
        'frmModem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(478, 344)
        Me.Controls.Add(Me.btnSetup)
        Me.Controls.Add(Me.Label37)
        Me.Controls.Add(Me.cbxCommand)
        Me.Controls.Add(Me.txtCmdResp)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.btnStartCmd)
        Me.Controls.Add(Me.grpAccessPoint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmModem"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Modem"
        Me.grpAccessPoint.ResumeLayout(False)
        Me.grpAccessPoint.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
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
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents cbxCommand As System.Windows.Forms.ComboBox
    Friend WithEvents txtCmdResp As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents picStGPRS As System.Windows.Forms.PictureBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents picStServ As System.Windows.Forms.PictureBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents picStUp As System.Windows.Forms.PictureBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents btnStartCmd As System.Windows.Forms.Button
    Friend WithEvents tmrWaitMsg As System.Windows.Forms.Timer
    Friend WithEvents btnSetup As System.Windows.Forms.Button
End Class
