''' <summary>
''' MsSql is 0 and Access is 1 in declaration order; reordering changes them.
''' </summary>
Public Enum DataFileType
    ''' <summary>
    ''' 依據 SqlSvr 資料庫伺服器
    ''' </summary>
    MsSql

    ''' <summary>
    ''' 依據 Mdb 檔案
    ''' </summary>
    Access
End Enum
