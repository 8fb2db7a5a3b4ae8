Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        '
        'txtSpan500mV
        '
        Me.txtSpan500mV.ReadOnly = True
        Me.txtSpan500mV.Size = New System.Drawing.Size(86, 20)
        Me.txtSpan500mV.TabIndex = 11
        '
        'txtMaxRaw
        '
        Me.txtMaxRaw.Location = New System.Drawing.Point(75, 124)
        Me.txtMaxRaw.Name = "txtMaxRaw"
        Me.txtMaxRaw.ReadOnly = True
        Me.txtMaxRaw.Size = New System.Drawing.Size(71, 20)
        Me.txtMaxRaw.TabIndex = 22
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(255, 49)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(52, 13)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "0-100 mV"
        '
        'txtZero2V
        '
        Me.txtZero2V.Location = New System.Drawing.Point(309, 123)
        Me.txtZero2V.Name = "txtZero2V"
        Me.txtZero2V.ReadOnly = True
        Me.txtZero2V.Size = New System.Drawing.Size(86, 20)
        Me.txtZero2V.TabIndex = 7
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(274, 126)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(29, 13)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "0-2V"
        '
        'txtZero1V
        '
        Me.txtZero1V.Location = New System.Drawing.Point(309, 97)
        Me.txtZero1V.Name = "txtZero1V"
        Me.txtZero1V.ReadOnly = True
        Me.txtZero1V.Size = New System.Drawing.Size(86, 20)
        Me.txtZero1V.TabIndex = 6
        '
        'txtSpan100mV
        '
        Me.txtSpan100mV.Location = New System.Drawing.Point(401, 46)
        Me.txtSpan100mV.Name = "txtSpan100mV"
        Me.txtSpan100mV.ReadOnly = True
        Me.txtSpan100mV.Size = New System.Drawing.Size(86, 20)
        Me.txtSpan100mV.TabIndex = 4
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(255, 73)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(52, 13)
        Me.Label16.TabIndex = 8
        Me.Label16.Text = "0-500 mV"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(274, 100)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 13)
        Me.Label17.TabIndex = 9
        Me.Label17.Text = "0-1V"
        '
        'txtZero500mV
        '
        Me.txtZero500mV.Location = New System.Drawing.Point(309, 70)
        Me.txtZero500mV.Name = "txtZero500mV"
        Me.txtZero500mV.ReadOnly = True
        Me.txtZero500mV.Size = New System.Drawing.Size(86, 20)
        Me.txtZero500mV.TabIndex = 5
        '
        'numChannel
        '
        Me.numChannel.Location = New System.Drawing.Point(70, 18)
        Me.numChannel.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.numChannel.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numChannel.Name = "numChannel"
        Me.numChannel.Size = New System.Drawing.Size(33, 20)
        Me.numChannel.TabIndex = 18
        Me.numChannel.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(6, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(46, 13)
        Me.Label19.TabIndex = 16
        Me.Label19.Text = "Channel"
        '
        'btnWrSerial
        '
        Me.btnWrSerial.Location = New System.Drawing.Point(302, 7)
        Me.btnWrSerial.Name = "btnWrSerial"
        Me.btnWrSerial.Size = New System.Drawing.Size(87, 23)
        Me.btnWrSerial.TabIndex = 26
        Me.btnWrSerial.Text = "Write Serial"
        Me.btnWrSerial.UseVisualStyleBackColor = True
        '
        'tlsControl
        '
        Me.tlsControl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBtnRead, Me.tsBtnWrite, Me.ToolStripSeparator1, Me.tsBtnImport, Me.tsBtnExport, Me.ToolStripSeparator2, Me.tsBtnRemote, Me.tsBtnRTC})
        Me.tlsControl.Location = New System.Drawing.Point(0, 24)
        Me.tlsControl.Name = "tlsControl"
        Me.tlsControl.Size = New System.Drawing.Size(535, 25)
        Me.tlsControl.Stretch = True
        Me.tlsControl.TabIndex = 1
        '
        'tsBtnRead
        '
        Me.tsBtnRead.Image = My.Resources.Resources.address_book
        Me.tsBtnRead.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnRead.Name = "tsBtnRead"
        Me.tsBtnRead.Size = New System.Drawing.Size(53, 22)
        Me.tsBtnRead.Text = "Read"
        '
        'tsBtnWrite
        '
        Me.tsBtnWrite.Image = My.Resources.Resources.pen_blue_01
        Me.tsBtnWrite.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnWrite.Name = "tsBtnWrite"
        Me.tsBtnWrite.Size = New System.Drawing.Size(55, 22)
        Me.tsBtnWrite.Text = "Write"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsBtnImport
        '
        Me.tsBtnImport.Image = My.Resources.Resources.import
        Me.tsBtnImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnImport.Name = "tsBtnImport"
        Me.tsBtnImport.Size = New System.Drawing.Size(63, 22)
        Me.tsBtnImport.Text = "Import"
        '
        'tsBtnExport
        '
        Me.tsBtnExport.Image = My.Resources.Resources.export
        Me.tsBtnExport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnExport.Name = "tsBtnExport"
        Me.tsBtnExport.Size = New System.Drawing.Size(60, 22)
        Me.tsBtnExport.Text = "Export"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'tsBtnRemote
        '
        Me.tsBtnRemote.Image = My.Resources.Resources.remote_connexion
        Me.tsBtnRemote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnRemote.Name = "tsBtnRemote"
        Me.tsBtnRemote.Size = New System.Drawing.Size(68, 22)
        Me.tsBtnRemote.Text = "Remote"
        '
        'tsBtnRTC
        '
        Me.tsBtnRTC.Image = My.Resources.Resources.clock
        Me.tsBtnRTC.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBtnRTC.Name = "tsBtnRTC"
        Me.tsBtnRTC.Size = New System.Drawing.Size(49, 22)
        Me.tsBtnRTC.Text = "RTC"
        '
        'imgLst
        '
        Me.imgLst.ImageStream = CType(resources.GetObject("imgLst.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLst.TransparentColor = System.Drawing.Color.Transparent
        Me.imgLst.Images.SetKeyName(0, "Arrow.gif")
        Me.imgLst.Images.SetKeyName(1, "OK.png")
        Me.imgLst.Images.SetKeyName(2, "Error.png")
        '
        'progressBar
        '
        Me.progressBar.Location = New System.Drawing.Point(303, 690)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(229, 23)
        Me.progressBar.TabIndex = 2
        Me.progressBar.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnMainFile, Me.mnMainTool, Me.mnMainHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(535, 24)
        Me.MenuStrip1.TabIndex = 3
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnMainFile
        '
        Me.mnMainFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnRead, Me.mnWrite, Me.ToolStripSeparator6, Me.mnImport, Me.mnExport})
        Me.mnMainFile.Name = "mnMainFile"
        Me.mnMainFile.Size = New System.Drawing.Size(37, 20)
        Me.mnMainFile.Text = "File"
        '
        'mnRead
        '
        Me.mnRead.Image = My.Resources.Resources.address_book
        Me.mnRead.Name = "mnRead"
        Me.mnRead.Size = New System.Drawing.Size(110, 22)
        Me.mnRead.Text = "Read"
        '
        'mnWrite
        '
        Me.mnWrite.Image = My.Resources.Resources.pen_blue_01
        Me.mnWrite.Name = "mnWrite"
        Me.mnWrite.Size = New System.Drawing.Size(110, 22)
        Me.mnWrite.Text = "Write"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(107, 6)
        '
        'mnImport
        '
        Me.mnImport.Image = My.Resources.Resources.import
        Me.mnImport.Name = "mnImport"
        Me.mnImport.Size = New System.Drawing.Size(110, 22)
        Me.mnImport.Text = "Import"
        '
        'mnExport
        '
        Me.mnExport.Image = My.Resources.Resources.export
        Me.mnExport.Name = "mnExport"
        Me.mnExport.Size = New System.Drawing.Size(110, 22)
        Me.mnExport.Text = "Export"
        '
        'mnMainTool
        '
        Me.mnMainTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnRemote, Me.mnModem, Me.mnRTC, Me.mnAiComp})
        Me.mnMainTool.Name = "mnMainTool"
        Me.mnMainTool.Size = New System.Drawing.Size(43, 20)
        Me.mnMainTool.Text = "Tool"
        '
        'mnRemote
        '
        Me.mnRemote.Image = My.Resources.Resources.remote_connexion
        Me.mnRemote.Name = "mnRemote"
        Me.mnRemote.Size = New System.Drawing.Size(165, 22)
        Me.mnRemote.Text = "Remote"
        '
        'mnModem
        '
        Me.mnModem.Image = My.Resources.Resources.wireless_modem_icon
        Me.mnModem.Name = "mnModem"
        Me.mnModem.Size = New System.Drawing.Size(165, 22)
        Me.mnModem.Text = "Modem Advance"
        '
        'mnRTC
        '
        Me.mnRTC.Image = My.Resources.Resources.clock
        Me.mnRTC.Name = "mnRTC"
        Me.mnRTC.Size = New System.Drawing.Size(165, 22)
        Me.mnRTC.Text = "Real time clock"
        '
        'mnAiComp
        '
        Me.mnAiComp.Image = My.Resources.Resources.balance
        Me.mnAiComp.Name = "mnAiComp"
        Me.mnAiComp.Size = New System.Drawing.Size(165, 22)
        Me.mnAiComp.Text = "AI Compensate"
        '
        'mnMainHelp
        '
        Me.mnMainHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnHelp, Me.mnAbout})
        Me.mnMainHelp.Name = "mnMainHelp"
        Me.mnMainHelp.Size = New System.Drawing.Size(44, 20)
        Me.mnMainHelp.Text = "Help"
        '
        'mnHelp
        '
        Me.mnHelp.Image = My.Resources.Resources.help_blue
        Me.mnHelp.Name = "mnHelp"
        Me.mnHelp.Size = New System.Drawing.Size(170, 22)
        Me.mnHelp.Text = "View Help"
        '
        'mnAbout
        '
        Me.mnAbout.Image = My.Resources.Resources.get_info
        Me.mnAbout.Name = "mnAbout"
        Me.mnAbout.Size = New System.Drawing.Size(170, 22)
        Me.mnAbout.Text = "About CL29 Utility"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ImportToolStripMenuItem.Text = "Import"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ExportToolStripMenuItem.Text = "Export"
        '
        'RemoteToolStripMenuItem
        '
        Me.RemoteToolStripMenuItem.Name = "RemoteToolStripMenuItem"
        Me.RemoteToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.RemoteToolStripMenuItem.Text = "Remote"
        '
        'ReadToolStripMenuItem
        '
        Me.ReadToolStripMenuItem.Name = "ReadToolStripMenuItem"
        Me.ReadToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ReadToolStripMenuItem.Text = "Read"
        '
        'WriteToolStripMenuItem
        '
        Me.WriteToolStripMenuItem.Name = "WriteToolStripMenuItem"
        Me.WriteToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.WriteToolStripMenuItem.Text = "Write"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(149, 6)
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.HelpToolStripMenuItem1.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'FileToolStripMenuItem1
        '
        Me.FileToolStripMenuItem1.Name = "FileToolStripMenuItem1"
        Me.FileToolStripMenuItem1.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem1.Text = "File"
        '
        'ReadToolStripMenuItem1
        '
        Me.ReadToolStripMenuItem1.Name = "ReadToolStripMenuItem1"
        Me.ReadToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.ReadToolStripMenuItem1.Text = "Read"
        '
        'WriteToolStripMenuItem1
        '
        Me.WriteToolStripMenuItem1.Name = "WriteToolStripMenuItem1"
        Me.WriteToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.WriteToolStripMenuItem1.Text = "Write"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(149, 6)
        '
        'ImportToolStripMenuItem1
        '
        Me.ImportToolStripMenuItem1.Name = "ImportToolStripMenuItem1"
        Me.ImportToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.ImportToolStripMenuItem1.Text = "Import"
        '
        'ExportToolStripMenuItem1
        '
        Me.ExportToolStripMenuItem1.Name = "ExportToolStripMenuItem1"
        Me.ExportToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.ExportToolStripMenuItem1.Text = "Export"
        '
        'RemoteToolStripMenuItem1
        '
        Me.RemoteToolStripMenuItem1.Name = "RemoteToolStripMenuItem1"
        Me.RemoteToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.RemoteToolStripMenuItem1.Text = "Remote"
        '
        'HelpToolStripMenuItem2
        '
        Me.HelpToolStripMenuItem2.Name = "HelpToolStripMenuItem2"
        Me.HelpToolStripMenuItem2.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem2.Text = "Help"
        '
        'ViewHelpToolStripMenuItem
        '
        Me.ViewHelpToolStripMenuItem.Name = "ViewHelpToolStripMenuItem"
        Me.ViewHelpToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ViewHelpToolStripMenuItem.Text = "View help"
        '
        'AboutToolStripMenuItem1
        '
        Me.AboutToolStripMenuItem1.Name = "AboutToolStripMenuItem1"
        Me.AboutToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.AboutToolStripMenuItem1.Text = "About"
        '
        'FileToolStripMenuItem2
        '
        Me.FileToolStripMenuItem2.Name = "FileToolStripMenuItem2"
        Me.FileToolStripMenuItem2.Size = New System.Drawing.Size(35, 20)
        Me.FileToolStripMenuItem2.Text = "File"
        '
        'ReadToolStripMenuItem2
        '
        Me.ReadToolStripMenuItem2.Name = "ReadToolStripMenuItem2"
        Me.ReadToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.ReadToolStripMenuItem2.Text = "Read"
        '
        'WriteToolStripMenuItem2
        '
        Me.WriteToolStripMenuItem2.Name = "WriteToolStripMenuItem2"
        Me.WriteToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.WriteToolStripMenuItem2.Text = "Write"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(149, 6)
        '
        'ImportToolStripMenuItem2
        '
        Me.ImportToolStripMenuItem2.Name = "ImportToolStripMenuItem2"
        Me.ImportToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.ImportToolStripMenuItem2.Text = "Import"
        '
        'ExportToolStripMenuItem2
        '
        Me.ExportToolStripMenuItem2.Name = "ExportToolStripMenuItem2"
        Me.ExportToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.ExportToolStripMenuItem2.Text = "Export"
        '
        'RemoteToolStripMenuItem2
        '
        Me.RemoteToolStripMenuItem2.Name = "RemoteToolStripMenuItem2"
        Me.RemoteToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.RemoteToolStripMenuItem2.Text = "Remote"
        '
        'HelpToolStripMenuItem3
        '
        Me.HelpToolStripMenuItem3.Name = "HelpToolStripMenuItem3"
        Me.HelpToolStripMenuItem3.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem3.Text = "Help"
        '
        'ViewHelpToolStripMenuItem1
        '
        Me.ViewHelpToolStripMenuItem1.Name = "ViewHelpToolStripMenuItem1"
        Me.ViewHelpToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.ViewHelpToolStripMenuItem1.Text = "View help"
        '
        'AboutToolStripMenuItem2
        '
        Me.AboutToolStripMenuItem2.Name = "AboutToolStripMenuItem2"
        Me.AboutToolStripMenuItem2.Size = New System.Drawing.Size(152, 22)
        Me.AboutToolStripMenuItem2.Text = "About"
        '
        'statusStrip
        '
        Me.statusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsLabel})
        Me.statusStrip.Location = New System.Drawing.Point(0, 691)
        Me.statusStrip.Name = "statusStrip"
        Me.statusStrip.Size = New System.Drawing.Size(535, 22)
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
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(535, 713)
        Me.Controls.Add(Me.progressBar)
        Me.Controls.Add(Me.statusStrip)
        Me.Controls.Add(Me.tlsControl)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.tabMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "CL29 Utility"
        Me.tabMain.ResumeLayout(False)
        Me.InputTab.ResumeLayout(False)
        Me.gpbDi1Input.ResumeLayout(False)
        Me.gpbDi1Input.PerformLayout()
        CType(Me.BscDigitalInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDi1Point, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAi4Input.ResumeLayout(False)
        Me.gpbAi4Input.PerformLayout()
        CType(Me.numAi4Point, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAnalogInfo4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAi3Input.ResumeLayout(False)
        Me.gpbAi3Input.PerformLayout()
        CType(Me.numAi3Point, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAnalogInfo3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbDi2Input.ResumeLayout(False)
        Me.gpbDi2Input.PerformLayout()
        CType(Me.BscDigitalInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDi2Point, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAi2Input.ResumeLayout(False)
        Me.gpbAi2Input.PerformLayout()
        CType(Me.numAi2Point, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAnalogInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbAi1Input.ResumeLayout(False)
        Me.gpbAi1Input.PerformLayout()
        CType(Me.numAi1Point, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAnalogInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RecordTab.ResumeLayout(False)
        CType(Me.picBoxRec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RecordBox.ResumeLayout(False)
        Me.RecordBox.PerformLayout()
        Me.RecAppBox.ResumeLayout(False)
        Me.tabRec.ResumeLayout(False)
        Me.tabRecMul.ResumeLayout(False)
        Me.tabRecMul.PerformLayout()
        CType(Me.numTotalRec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabRecApp.ResumeLayout(False)
        Me.tabRecApp.PerformLayout()
        Me.UploadTab.ResumeLayout(False)
        Me.UploadTab.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.UplAppBox.ResumeLayout(False)
        Me.tabUpl.ResumeLayout(False)
        Me.tabUplMul.ResumeLayout(False)
        Me.tabUplMul.PerformLayout()
        Me.tabUplApp.ResumeLayout(False)
        Me.tabUplApp.PerformLayout()
        CType(Me.numTotalUpl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscUploadCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NetworkTab.ResumeLayout(False)
        Me.grpCommand.ResumeLayout(False)
        Me.grpCommand.PerformLayout()
        Me.pnlCreate.ResumeLayout(False)
        Me.pnlCreate.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.picModem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStGPRS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStServ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picStUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.BscNetworkInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.numPort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MonitorTab.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.grpModem.ResumeLayout(False)
        Me.grpModem.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.BscSystemInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.CalibrateTab.ResumeLayout(False)
        Me.CalibrateTab.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.grpCal.ResumeLayout(False)
        Me.grpCal.PerformLayout()
        Me.grpAiType.ResumeLayout(False)
        Me.grpPressure.ResumeLayout(False)
        Me.grpPressure.PerformLayout()
        Me.grpCurrVolt.ResumeLayout(False)
        Me.grpCurrVolt.PerformLayout()
        CType(Me.numChannel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscUploadITV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlsControl.ResumeLayout(False)
        Me.tlsControl.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.statusStrip.ResumeLayout(False)
        Me.statusStrip.PerformLayout()
        CType(Me.BscRecordITV2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscRecordITV6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAiCalInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscCalibrateInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscCalibrateInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscCalibrateInfo3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscCalibrateInfo4, System.ComponentModel.ISupportInitialize).EndInit()
        InitializeComponentPart6()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
