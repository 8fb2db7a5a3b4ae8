<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUSBScan
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.dgv = New System.Windows.Forms.DataGridView()
        Me.dgcSel = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.dgcStationNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcModel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcFW = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcSN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TmStart = New System.Windows.Forms.Timer(Me.components)
        Me.tm = New System.Windows.Forms.Timer(Me.components)
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(471, 314)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 28)
        Me.btnCancel.TabIndex = 26
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(379, 314)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(88, 28)
        Me.btnOk.TabIndex = 25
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
        Me.dgv.Location = New System.Drawing.Point(4, 4)
        Me.dgv.Name = "dgv"
        Me.dgv.Size = New System.Drawing.Size(555, 300)
        Me.dgv.TabIndex = 24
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
        Me.dgcStationNo.HeaderText = "COM"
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
        'TmStart
        '
        Me.TmStart.Interval = 300
        '
        'frmUSBScan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(566, 348)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.dgv)
        Me.Name = "frmUSBScan"
        Me.Text = "USB Scan"
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents dgv As System.Windows.Forms.DataGridView
    Friend WithEvents dgcSel As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgcStationNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcModel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcFW As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcSN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TmStart As System.Windows.Forms.Timer
    Friend WithEvents tm As System.Windows.Forms.Timer
End Class
