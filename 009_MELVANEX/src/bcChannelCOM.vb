''' <summary>
''' A serial (RS232/RS485) channel. It talks over one SerialPort exactly as bcChannelUSB does;
''' the tree tells the two apart by type name, and Name is the port name.
''' </summary>
Public Class bcChannelCOM
    Inherits bcChannelUSB

End Class
