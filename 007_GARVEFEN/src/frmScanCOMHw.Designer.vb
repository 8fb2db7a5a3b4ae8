<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScanCOMHw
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lstCOM = New System.Windows.Forms.CheckedListBox()
        Me.lstBaudrate = New System.Windows.Forms.CheckedListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.btnStart = New System.Windows.Forms.Button()
        Me.grpHw = New System.Windows.Forms.GroupBox()
        Me.dgv = New System.Windows.Forms.DataGridView()
        Me.dgcSel = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.dgcCOM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcBaudrate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcModel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcFW = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcSN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.tm = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.grpHw.SuspendLayout()
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "COM"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(148, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Baud rate"
        '
        'lstCOM
        '
        Me.lstCOM.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lstCOM.FormattingEnabled = True
        Me.lstCOM.Location = New System.Drawing.Point(22, 38)
        Me.lstCOM.Name = "lstCOM"
        Me.lstCOM.Size = New System.Drawing.Size(106, 84)
        Me.lstCOM.TabIndex = 3
        '
        'lstBaudrate
        '
        Me.lstBaudrate.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lstBaudrate.FormattingEnabled = True
        Me.lstBaudrate.Items.AddRange(New Object() {"115200", "57600", "38400", "19200"})
        Me.lstBaudrate.Location = New System.Drawing.Point(146, 38)
        Me.lstBaudrate.Name = "lstBaudrate"
        Me.lstBaudrate.Size = New System.Drawing.Size(118, 84)
        Me.lstBaudrate.TabIndex = 3
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnStop)
        Me.GroupBox1.Controls.Add(Me.btnStart)
        Me.GroupBox1.Controls.Add(Me.lstBaudrate)
        Me.GroupBox1.Controls.Add(Me.lstCOM)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(10, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(388, 132)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "1. Select COM and Baud rate to scan"
        '
        'btnStop
        '
        Me.btnStop.Enabled = False
        Me.btnStop.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnStop.Location = New System.Drawing.Point(278, 70)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(90, 28)
        Me.btnStop.TabIndex = 5
        Me.btnStop.Text = "Stop Scan"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnStart
        '
        Me.btnStart.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnStart.Location = New System.Drawing.Point(278, 38)
        Me.btnStart.Name = "btnStart"
        Me.btnStart.Size = New System.Drawing.Size(90, 28)
        Me.btnStart.TabIndex = 4
        Me.btnStart.Text = "Start Scan"
        Me.btnStart.UseVisualStyleBackColor = True
        '
        'grpHw
        '
        Me.grpHw.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpHw.Controls.Add(Me.dgv)
        Me.grpHw.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.grpHw.Location = New System.Drawing.Point(10, 146)
        Me.grpHw.Name = "grpHw"
        Me.grpHw.Size = New System.Drawing.Size(624, 204)
        Me.grpHw.TabIndex = 5
        Me.grpHw.TabStop = False
        Me.grpHw.Text = "2. Select Hardware to Add"
        '
        'dgv
        '
        Me.dgv.AllowUserToAddRows = False
        Me.dgv.AllowUserToDeleteRows = False
        Me.dgv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.dgcSel, Me.dgcCOM, Me.dgcBaudrate, Me.dgcModel, Me.dgcFW, Me.dgcSN, Me.dgcName})
        Me.dgv.Enabled = False
        Me.dgv.Location = New System.Drawing.Point(12, 20)
        Me.dgv.Name = "dgv"
        Me.dgv.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dgv.Size = New System.Drawing.Size(602, 172)
        Me.dgv.TabIndex = 0
        '
        'dgcSel
        '
        Me.dgcSel.DataPropertyName = "IsSelected"
        Me.dgcSel.FalseValue = "False"
        Me.dgcSel.HeaderText = "Sel."
        Me.dgcSel.Name = "dgcSel"
        Me.dgcSel.TrueValue = "True"
        Me.dgcSel.Width = 40
        '
        'dgcCOM
        '
        Me.dgcCOM.DataPropertyName = "ComName"
        Me.dgcCOM.HeaderText = "COM"
        Me.dgcCOM.Name = "dgcCOM"
        Me.dgcCOM.ReadOnly = True
        Me.dgcCOM.Width = 60
        '
        'dgcBaudrate
        '
        Me.dgcBaudrate.DataPropertyName = "Baudrate"
        Me.dgcBaudrate.HeaderText = "Baudrate"
        Me.dgcBaudrate.Name = "dgcBaudrate"
        Me.dgcBaudrate.ReadOnly = True
        Me.dgcBaudrate.Width = 60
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
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Enabled = False
        Me.btnOK.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnOK.Location = New System.Drawing.Point(359, 368)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(131, 30)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "Add"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(501, 368)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(131, 30)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'tm
        '
        Me.tm.Interval = 500
        '
        'frmScanCOMHw
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(643, 406)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpHw)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Name = "frmScanCOMHw"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Scan connected COM hardware"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpHw.ResumeLayout(False)
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lstCOM As System.Windows.Forms.CheckedListBox
    Friend WithEvents lstBaudrate As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents grpHw As System.Windows.Forms.GroupBox
    Friend WithEvents dgv As System.Windows.Forms.DataGridView
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents tm As System.Windows.Forms.Timer
    Friend WithEvents dgcSel As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgcCOM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcBaudrate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcModel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcFW As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcSN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcName As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
