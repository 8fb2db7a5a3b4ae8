''' <summary>
''' Codes of the analog input type held in the Type register of each analog channel: 60 is the
''' first entry of the AI type list (index 0) and 43 the second (index 1), as setComboAiType and
''' getComboAiType map them.
''' </summary>
Friend Enum EPhysicalStype
    AI_CURRENT_MA = 60
    AI_VOLTAGE_0_5V = 43
End Enum
