<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CompensateForm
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
        Me.btnSvCmp = New System.Windows.Forms.Button()
        Me.txtBiasCmp = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.brnWrCmp = New System.Windows.Forms.Button()
        Me.txtSpanCmp = New System.Windows.Forms.TextBox()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.numChCmp = New System.Windows.Forms.NumericUpDown()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.txtZeroCmp = New System.Windows.Forms.TextBox()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtAiValue = New System.Windows.Forms.TextBox()
        Me.btnReadAi = New System.Windows.Forms.Button()
        Me.statusStrip = New System.Windows.Forms.StatusStrip()
        Me.tlsLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tmrShowSt = New System.Windows.Forms.Timer(Me.components)
        Me.BscAnalogInfo2 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscAnalogInfo4 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscAnalogInfo1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.BscAnalogInfo3 = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.numChCmp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.statusStrip.SuspendLayout()
        CType(Me.BscAnalogInfo2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscAnalogInfo4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscAnalogInfo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BscAnalogInfo3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSvCmp
        '
        Me.btnSvCmp.Location = New System.Drawing.Point(267, 66)
        Me.btnSvCmp.Name = "btnSvCmp"
        Me.btnSvCmp.Size = New System.Drawing.Size(111, 23)
        Me.btnSvCmp.TabIndex = 340
        Me.btnSvCmp.Text = "Save to Flash"
        Me.btnSvCmp.UseVisualStyleBackColor = True
        '
        'txtBiasCmp
        '
        Me.txtBiasCmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtBiasCmp.Location = New System.Drawing.Point(133, 94)
        Me.txtBiasCmp.Name = "txtBiasCmp"
        Me.txtBiasCmp.Size = New System.Drawing.Size(116, 20)
        Me.txtBiasCmp.TabIndex = 339
        Me.txtBiasCmp.TabStop = False
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.BackColor = System.Drawing.Color.Transparent
        Me.Label80.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.Blue
        Me.Label80.Location = New System.Drawing.Point(92, 97)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(27, 13)
        Me.Label80.TabIndex = 338
        Me.Label80.Text = "Bias"
        '
        'brnWrCmp
        '
        Me.brnWrCmp.Location = New System.Drawing.Point(267, 39)
        Me.brnWrCmp.Name = "brnWrCmp"
        Me.brnWrCmp.Size = New System.Drawing.Size(111, 23)
        Me.brnWrCmp.TabIndex = 337
        Me.brnWrCmp.Text = "Write Compensate"
        Me.brnWrCmp.UseVisualStyleBackColor = True
        '
        'txtSpanCmp
        '
        Me.txtSpanCmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtSpanCmp.Location = New System.Drawing.Point(133, 68)
        Me.txtSpanCmp.Name = "txtSpanCmp"
        Me.txtSpanCmp.Size = New System.Drawing.Size(116, 20)
        Me.txtSpanCmp.TabIndex = 334
        Me.txtSpanCmp.TabStop = False
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.BackColor = System.Drawing.Color.Transparent
        Me.Label77.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.Blue
        Me.Label77.Location = New System.Drawing.Point(92, 46)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(29, 13)
        Me.Label77.TabIndex = 335
        Me.Label77.Text = "Zero"
        '
        'numChCmp
        '
        Me.numChCmp.Location = New System.Drawing.Point(133, 17)
        Me.numChCmp.Maximum = New Decimal(New Integer() {4, 0, 0, 0})
        Me.numChCmp.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numChCmp.Name = "numChCmp"
        Me.numChCmp.Size = New System.Drawing.Size(36, 20)
        Me.numChCmp.TabIndex = 331
        Me.numChCmp.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.BackColor = System.Drawing.Color.Transparent
        Me.Label79.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.Blue
        Me.Label79.Location = New System.Drawing.Point(92, 71)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(32, 13)
        Me.Label79.TabIndex = 336
        Me.Label79.Text = "Span"
        '
        'txtZeroCmp
        '
        Me.txtZeroCmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtZeroCmp.Location = New System.Drawing.Point(133, 43)
        Me.txtZeroCmp.Name = "txtZeroCmp"
        Me.txtZeroCmp.Size = New System.Drawing.Size(116, 20)
        Me.txtZeroCmp.TabIndex = 333
        Me.txtZeroCmp.TabStop = False
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.Color.Transparent
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.Blue
        Me.Label62.Location = New System.Drawing.Point(15, 19)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(109, 13)
        Me.Label62.TabIndex = 342
        Me.Label62.Text = "Analog Input Channel"
        '
        'txtAiValue
        '
        Me.txtAiValue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtAiValue.Location = New System.Drawing.Point(175, 17)
        Me.txtAiValue.Name = "txtAiValue"
        Me.txtAiValue.ReadOnly = True
        Me.txtAiValue.Size = New System.Drawing.Size(74, 20)
        Me.txtAiValue.TabIndex = 341
        Me.txtAiValue.TabStop = False
        '
        'btnReadAi
        '
        Me.btnReadAi.Location = New System.Drawing.Point(267, 12)
        Me.btnReadAi.Name = "btnReadAi"
        Me.btnReadAi.Size = New System.Drawing.Size(111, 23)
        Me.btnReadAi.TabIndex = 343
        Me.btnReadAi.Text = "Read AI Value"
        Me.btnReadAi.UseVisualStyleBackColor = True
        '
        'statusStrip
        '
        Me.statusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlsLabel})
        Me.statusStrip.Location = New System.Drawing.Point(0, 130)
        Me.statusStrip.Name = "statusStrip"
        Me.statusStrip.Size = New System.Drawing.Size(418, 22)
        Me.statusStrip.TabIndex = 344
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
        'BscAnalogInfo2
        '
        Me.BscAnalogInfo2.DataSource = GetType(bcAnalogWr)
        '
        'BscAnalogInfo4
        '
        Me.BscAnalogInfo4.DataSource = GetType(bcAnalogWr)
        '
        'BscAnalogInfo1
        '
        Me.BscAnalogInfo1.DataSource = GetType(bcAnalogWr)
        '
        'BscAnalogInfo3
        '
        Me.BscAnalogInfo3.DataSource = GetType(bcAnalogWr)
        '
        'CompensateForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(418, 152)
        Me.Controls.Add(Me.statusStrip)
        Me.Controls.Add(Me.btnReadAi)
        Me.Controls.Add(Me.Label62)
        Me.Controls.Add(Me.txtAiValue)
        Me.Controls.Add(Me.Label80)
        Me.Controls.Add(Me.numChCmp)
        Me.Controls.Add(Me.Label77)
        Me.Controls.Add(Me.txtBiasCmp)
        Me.Controls.Add(Me.btnSvCmp)
        Me.Controls.Add(Me.txtSpanCmp)
        Me.Controls.Add(Me.txtZeroCmp)
        Me.Controls.Add(Me.brnWrCmp)
        Me.Controls.Add(Me.Label79)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CompensateForm"
        Me.ShowInTaskbar = False
        Me.Text = "AI Compensate"
        CType(Me.numChCmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.statusStrip.ResumeLayout(False)
        Me.statusStrip.PerformLayout()
        CType(Me.BscAnalogInfo2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAnalogInfo4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAnalogInfo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BscAnalogInfo3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSvCmp As System.Windows.Forms.Button
    Friend WithEvents txtBiasCmp As System.Windows.Forms.TextBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents brnWrCmp As System.Windows.Forms.Button
    Friend WithEvents txtSpanCmp As System.Windows.Forms.TextBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents numChCmp As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents txtZeroCmp As System.Windows.Forms.TextBox
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents txtAiValue As System.Windows.Forms.TextBox
    Friend WithEvents btnReadAi As System.Windows.Forms.Button
    Friend WithEvents statusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents tlsLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tmrShowSt As System.Windows.Forms.Timer
    Friend WithEvents BscAnalogInfo2 As System.Windows.Forms.BindingSource
    Friend WithEvents BscAnalogInfo4 As System.Windows.Forms.BindingSource
    Friend WithEvents BscAnalogInfo1 As System.Windows.Forms.BindingSource
    Friend WithEvents BscAnalogInfo3 As System.Windows.Forms.BindingSource
End Class
