<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCOMScanHw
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
        Me.pn2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFromNo = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtToNo = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.btnScan = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.dgv = New System.Windows.Forms.DataGridView()
        Me.dgcSel = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.dgcStationNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcModel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcFW = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcSN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblChName = New System.Windows.Forms.Label()
        Me.tm = New System.Windows.Forms.Timer(Me.components)
        Me.pn2.SuspendLayout()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pn2
        '
        Me.pn2.Controls.Add(Me.Label6)
        Me.pn2.Controls.Add(Me.txtFromNo)
        Me.pn2.Controls.Add(Me.Label7)
        Me.pn2.Controls.Add(Me.txtToNo)
        Me.pn2.Location = New System.Drawing.Point(8, 34)
        Me.pn2.Name = "pn2"
        Me.pn2.Size = New System.Drawing.Size(290, 32)
        Me.pn2.TabIndex = 26
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(3, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Scan Station No. From"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFromNo
        '
        Me.txtFromNo.Location = New System.Drawing.Point(123, 6)
        Me.txtFromNo.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.txtFromNo.Name = "txtFromNo"
        Me.txtFromNo.Size = New System.Drawing.Size(64, 21)
        Me.txtFromNo.TabIndex = 16
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(193, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(11, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "-"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtToNo
        '
        Me.txtToNo.Location = New System.Drawing.Point(210, 6)
        Me.txtToNo.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.txtToNo.Name = "txtToNo"
        Me.txtToNo.Size = New System.Drawing.Size(64, 21)
        Me.txtToNo.TabIndex = 16
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(495, 348)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 28)
        Me.btnCancel.TabIndex = 23
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(362, 38)
        Me.btnStop.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(58, 24)
        Me.btnStop.TabIndex = 25
        Me.btnStop.Text = "Stop"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnScan
        '
        Me.btnScan.Location = New System.Drawing.Point(304, 38)
        Me.btnScan.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnScan.Name = "btnScan"
        Me.btnScan.Size = New System.Drawing.Size(58, 24)
        Me.btnScan.TabIndex = 20
        Me.btnScan.Text = "Scan"
        Me.btnScan.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(403, 348)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(88, 28)
        Me.btnOk.TabIndex = 22
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'dgv
        '
        Me.dgv.AllowUserToAddRows = False
        Me.dgv.AllowUserToDeleteRows = False
        Me.dgv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgcSel, Me.dgcStationNo, Me.dgcModel, Me.dgcFW, Me.dgcSN, Me.dgcName})
        Me.dgv.Location = New System.Drawing.Point(8, 70)
        Me.dgv.Name = "dgv"
        Me.dgv.Size = New System.Drawing.Size(573, 268)
        Me.dgv.TabIndex = 21
        '
        'dgcSel
        '
        Me.dgcSel.DataPropertyName = "IsSelected"
        Me.dgcSel.FalseValue = "False"
        Me.dgcSel.HeaderText = "Sel"
        Me.dgcSel.Name = "dgcSel"
        Me.dgcSel.TrueValue = "True"
        Me.dgcSel.Width = 30
        '
        'dgcStationNo
        '
        Me.dgcStationNo.DataPropertyName = "StationNo"
        Me.dgcStationNo.HeaderText = "Station"
        Me.dgcStationNo.Name = "dgcStationNo"
        Me.dgcStationNo.ReadOnly = True
        Me.dgcStationNo.Width = 60
        '
        'dgcModel
        '
        Me.dgcModel.DataPropertyName = "Model_Name"
        Me.dgcModel.HeaderText = "Model"
        Me.dgcModel.Name = "dgcModel"
        Me.dgcModel.ReadOnly = True
        '
        'dgcFW
        '
        Me.dgcFW.DataPropertyName = "FW_Version"
        Me.dgcFW.HeaderText = "Firmware"
        Me.dgcFW.Name = "dgcFW"
        Me.dgcFW.ReadOnly = True
        '
        'dgcSN
        '
        Me.dgcSN.DataPropertyName = "Serial_no"
        Me.dgcSN.HeaderText = "S/N"
        Me.dgcSN.Name = "dgcSN"
        Me.dgcSN.ReadOnly = True
        '
        'dgcName
        '
        Me.dgcName.DataPropertyName = "Module_Name"
        Me.dgcName.HeaderText = "Name"
        Me.dgcName.Name = "dgcName"
        Me.dgcName.ReadOnly = True
        '
        'lblChName
        '
        Me.lblChName.AutoSize = True
        Me.lblChName.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lblChName.Location = New System.Drawing.Point(10, 8)
        Me.lblChName.Name = "lblChName"
        Me.lblChName.Size = New System.Drawing.Size(59, 18)
        Me.lblChName.TabIndex = 27
        Me.lblChName.Text = "Label1"
        '
        'tm
        '
        '
        'frmCOMScanHw
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(586, 382)
        Me.Controls.Add(Me.lblChName)
        Me.Controls.Add(Me.pn2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnScan)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.dgv)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Name = "frmCOMScanHw"
        Me.Text = "Scan new modules"
        Me.pn2.ResumeLayout(False)
        Me.pn2.PerformLayout()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pn2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFromNo As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtToNo As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnScan As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents dgv As System.Windows.Forms.DataGridView
    Friend WithEvents dgcSel As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgcStationNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcModel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcFW As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcSN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblChName As System.Windows.Forms.Label
    Friend WithEvents tm As System.Windows.Forms.Timer
End Class
