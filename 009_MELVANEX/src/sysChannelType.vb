''' <summary>
''' Kind of channel a tree node stands for; stored as an Integer in Node_Type.
''' </summary>
Public Enum sysChannelType
    UndefinedCh
    COM
    USB
    LAN
End Enum
