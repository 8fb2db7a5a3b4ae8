''' <summary>
''' 儲存表單資料的能力
''' </summary>
Public Enum DsAdapterSaveData
    ''' <summary>
    ''' 可儲存單一資料表
    ''' </summary>
    SaveTable

    ''' <summary>
    ''' 該物件不需儲存
    ''' </summary>
    NotSaveTable

    ''' <summary>
    ''' 無法儲存
    ''' </summary>
    UnSaveAble

    ''' <summary>
    ''' 固定的資料表
    ''' </summary>
    SAVE_FIXED_TABLE

    ''' <summary>
    ''' 先刪除再新增
    ''' </summary>
    DeleteInsert
End Enum
