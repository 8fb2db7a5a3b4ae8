Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents btnSend As System.Windows.Forms.Button
    Friend WithEvents chkCR As System.Windows.Forms.CheckBox
    Friend WithEvents udp_tmr As System.Windows.Forms.Timer
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents lblSIM As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
End Class
