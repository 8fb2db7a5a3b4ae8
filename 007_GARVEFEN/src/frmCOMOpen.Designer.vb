<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCOMOpen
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
        Me.cboCOM = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboBaudRate = New System.Windows.Forms.ComboBox()
        Me.cboParity = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboStopbit = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnScan = New System.Windows.Forms.Button()
        Me.cboDatabits = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dgv = New System.Windows.Forms.DataGridView()
        Me.dgcSel = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.dgcStationNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcModel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcFW = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcSN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgcName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFromNo = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtToNo = New System.Windows.Forms.TextBox()
        Me.pn1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.pn2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTimeOut = New System.Windows.Forms.TextBox()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.tm = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pn1.SuspendLayout()
        Me.pn2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "PORT: "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboCOM
        '
        Me.cboCOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCOM.FormattingEnabled = True
        Me.cboCOM.Location = New System.Drawing.Point(3, 19)
        Me.cboCOM.Name = "cboCOM"
        Me.cboCOM.Size = New System.Drawing.Size(74, 21)
        Me.cboCOM.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.pn1.SetFlowBreak(Me.Label2, True)
        Me.Label2.Location = New System.Drawing.Point(83, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Baud Rate:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboBaudRate
        '
        Me.cboBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaudRate.FormattingEnabled = True
        Me.cboBaudRate.Items.AddRange(New Object() {"115200", "57600", "38400", "19200", "9600", "4800"})
        Me.cboBaudRate.Location = New System.Drawing.Point(83, 19)
        Me.cboBaudRate.Name = "cboBaudRate"
        Me.cboBaudRate.Size = New System.Drawing.Size(110, 21)
        Me.cboBaudRate.TabIndex = 3
        '
        'cboParity
        '
        Me.cboParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParity.FormattingEnabled = True
        Me.cboParity.Items.AddRange(New Object() {"None", "Odd", "Even"})
        Me.cboParity.Location = New System.Drawing.Point(98, 332)
        Me.cboParity.Name = "cboParity"
        Me.cboParity.Size = New System.Drawing.Size(74, 21)
        Me.cboParity.TabIndex = 5
        Me.cboParity.Visible = False
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.Location = New System.Drawing.Point(98, 313)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Parity:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Visible = False
        '
        'cboStopbit
        '
        Me.cboStopbit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStopbit.FormattingEnabled = True
        Me.cboStopbit.Items.AddRange(New Object() {"1", "2"})
        Me.cboStopbit.Location = New System.Drawing.Point(178, 332)
        Me.cboStopbit.Name = "cboStopbit"
        Me.cboStopbit.Size = New System.Drawing.Size(74, 21)
        Me.cboStopbit.TabIndex = 7
        Me.cboStopbit.Visible = False
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.Location = New System.Drawing.Point(178, 313)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Stop bit:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Visible = False
        '
        'btnScan
        '
        Me.btnScan.Location = New System.Drawing.Point(456, 62)
        Me.btnScan.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnScan.Name = "btnScan"
        Me.btnScan.Size = New System.Drawing.Size(58, 24)
        Me.btnScan.TabIndex = 8
        Me.btnScan.Text = "Scan"
        Me.btnScan.UseVisualStyleBackColor = True
        '
        'cboDatabits
        '
        Me.cboDatabits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDatabits.FormattingEnabled = True
        Me.cboDatabits.Items.AddRange(New Object() {"8", "7"})
        Me.cboDatabits.Location = New System.Drawing.Point(18, 332)
        Me.cboDatabits.Name = "cboDatabits"
        Me.cboDatabits.Size = New System.Drawing.Size(74, 21)
        Me.cboDatabits.TabIndex = 10
        Me.cboDatabits.Visible = False
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.Location = New System.Drawing.Point(18, 313)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Data bits:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label5.Visible = False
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
        Me.dgv.Location = New System.Drawing.Point(4, 92)
        Me.dgv.Name = "dgv"
        Me.dgv.Size = New System.Drawing.Size(574, 215)
        Me.dgv.TabIndex = 11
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
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.Location = New System.Drawing.Point(395, 312)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(88, 28)
        Me.btnOk.TabIndex = 12
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(487, 312)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 28)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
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
        'pn1
        '
        Me.pn1.Controls.Add(Me.Label1)
        Me.pn1.Controls.Add(Me.Label2)
        Me.pn1.Controls.Add(Me.cboCOM)
        Me.pn1.Controls.Add(Me.cboBaudRate)
        Me.pn1.Location = New System.Drawing.Point(4, 4)
        Me.pn1.Name = "pn1"
        Me.pn1.Size = New System.Drawing.Size(554, 50)
        Me.pn1.TabIndex = 18
        '
        'pn2
        '
        Me.pn2.Controls.Add(Me.Label6)
        Me.pn2.Controls.Add(Me.txtFromNo)
        Me.pn2.Controls.Add(Me.Label7)
        Me.pn2.Controls.Add(Me.txtToNo)
        Me.pn2.Controls.Add(Me.Label8)
        Me.pn2.Controls.Add(Me.txtTimeOut)
        Me.pn2.Location = New System.Drawing.Point(4, 58)
        Me.pn2.Name = "pn2"
        Me.pn2.Size = New System.Drawing.Size(452, 32)
        Me.pn2.TabIndex = 19
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(287, 8)
        Me.Label8.Margin = New System.Windows.Forms.Padding(8, 0, 3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 13)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Timeout (msec)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTimeOut
        '
        Me.txtTimeOut.Location = New System.Drawing.Point(370, 6)
        Me.txtTimeOut.Margin = New System.Windows.Forms.Padding(0, 6, 3, 3)
        Me.txtTimeOut.Name = "txtTimeOut"
        Me.txtTimeOut.Size = New System.Drawing.Size(64, 21)
        Me.txtTimeOut.TabIndex = 16
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(514, 62)
        Me.btnStop.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(58, 24)
        Me.btnStop.TabIndex = 18
        Me.btnStop.Text = "Stop"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'frmCOMOpen
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(583, 344)
        Me.Controls.Add(Me.pn2)
        Me.Controls.Add(Me.pn1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnScan)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.cboDatabits)
        Me.Controls.Add(Me.cboParity)
        Me.Controls.Add(Me.dgv)
        Me.Controls.Add(Me.cboStopbit)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Name = "frmCOMOpen"
        Me.Text = "Open New COM"
        CType(Me.dgv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pn1.ResumeLayout(False)
        Me.pn2.ResumeLayout(False)
        Me.pn2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboCOM As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents cboParity As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboStopbit As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnScan As System.Windows.Forms.Button
    Friend WithEvents cboDatabits As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dgv As System.Windows.Forms.DataGridView
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtFromNo As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pn1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents dgcSel As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents dgcStationNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcModel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcFW As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcSN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgcName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents txtToNo As System.Windows.Forms.TextBox
    Friend WithEvents pn2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents tm As System.Windows.Forms.Timer
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTimeOut As System.Windows.Forms.TextBox
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
End Class
