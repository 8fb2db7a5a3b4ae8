<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScanLANHw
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnScanLan = New System.Windows.Forms.Button()
        Me.btnStopLan = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.dgv = New System.Windows.Forms.DataGridView()
        Me.dgcSel = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.dgcAddr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcModel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcFW = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcSN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(159, 14)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "New DAQ module found list"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnSelect.Location = New System.Drawing.Point(353, 340)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(104, 30)
        Me.btnSelect.TabIndex = 5
        Me.btnSelect.Text = "Select"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnClose.Location = New System.Drawing.Point(465, 340)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(104, 30)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnScanLan
        '
        Me.btnScanLan.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnScanLan.Location = New System.Drawing.Point(168, 3)
        Me.btnScanLan.Name = "btnScanLan"
        Me.btnScanLan.Size = New System.Drawing.Size(66, 26)
        Me.btnScanLan.TabIndex = 5
        Me.btnScanLan.Text = "Start"
        Me.btnScanLan.UseVisualStyleBackColor = True
        '
        'btnStopLan
        '
        Me.btnStopLan.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnStopLan.Location = New System.Drawing.Point(240, 3)
        Me.btnStopLan.Name = "btnStopLan"
        Me.btnStopLan.Size = New System.Drawing.Size(66, 26)
        Me.btnStopLan.TabIndex = 5
        Me.btnStopLan.Text = "Stop "
        Me.btnStopLan.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.Label1)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnScanLan)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnStopLan)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(4, 2)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(567, 34)
        Me.FlowLayoutPanel1.TabIndex = 8
        '
        'dgv
        '
        Me.dgv.AllowUserToAddRows = False
        Me.dgv.AllowUserToDeleteRows = False
        Me.dgv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgcSel, Me.dgcAddr, Me.dgcModel, Me.dgcFW, Me.dgcSN, Me.dgcName})
        Me.dgv.Enabled = False
        Me.dgv.Location = New System.Drawing.Point(4, 38)
        Me.dgv.Name = "dgv"
        Me.dgv.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dgv.Size = New System.Drawing.Size(567, 289)
        Me.dgv.TabIndex = 9
        '
        'dgcSel
        '
        Me.dgcSel.HeaderText = "Sel."
        Me.dgcSel.Name = "dgcSel"
        Me.dgcSel.Width = 40
        '
        'dgcAddr
        '
        Me.dgcAddr.DataPropertyName = "Channel_Addr"
        Me.dgcAddr.HeaderText = "IP Addr."
        Me.dgcAddr.Name = "dgcAddr"
        Me.dgcAddr.ReadOnly = True
        Me.dgcAddr.Width = 80
        '
        'dgcModel
        '
        Me.dgcModel.DataPropertyName = "Model_Name"
        Me.dgcModel.HeaderText = "Model"
        Me.dgcModel.Name = "dgcModel"
        Me.dgcModel.ReadOnly = True
        Me.dgcModel.Width = 80
        '
        'dgcFW
        '
        Me.dgcFW.DataPropertyName = "FW_Version"
        Me.dgcFW.HeaderText = "FW"
        Me.dgcFW.Name = "dgcFW"
        Me.dgcFW.ReadOnly = True
        Me.dgcFW.Width = 80
        '
        'dgcSN
        '
        Me.dgcSN.DataPropertyName = "Serial_No"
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
        Me.dgcName.Width = 120
        '
        'frmScanLANHw
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(576, 375)
        Me.Controls.Add(Me.dgv)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.btnClose)
        Me.Name = "frmScanLANHw"
        Me.Text = "Scan connected LAN hardware"
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnScanLan As System.Windows.Forms.Button
    Friend WithEvents btnStopLan As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents dgv As System.Windows.Forms.DataGridView
    Friend WithEvents dgcSel As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgcAddr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcModel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcFW As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcSN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcName As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
