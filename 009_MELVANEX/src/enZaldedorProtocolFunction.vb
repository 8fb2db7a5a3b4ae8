''' <summary>
''' Function codes that ZaldedorProtocol writes by name, through ToString, into request frames.
''' </summary>
Public Enum enZaldedorProtocolFunction
    RREG
    WREG
    BrowseHw
End Enum
