''' <summary>
''' 資料來源為 Access 或 SQL Server，兩者對應到不同的ado 物件
''' </summary>
Public Enum DataProviderType

    ''' <summary>
    ''' Values are 0, 1 and 2 in declaration order; reordering changes them.
    ''' </summary>
    MsSql

    OleDb

    Odbc
End Enum
