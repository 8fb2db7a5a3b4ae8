''' <summary>
''' Contract for a communication channel: connect and disconnect, send bytes or strings, and read
''' into a receive buffer that is then fetched with GetString or GetByteData. Error text and timeout
''' settings are exposed as properties.
''' </summary>
Public Interface bcChannel


    ReadOnly Property ErrMessage() As String

    WriteOnly Property NumCount() As Integer
    WriteOnly Property ReceiveTimeout() As Integer
    Property SendTimeout() As Integer
    Function ChkRecvTmo() As Boolean

    'xGateWayChannel 實作
    Function Connect() As Boolean
    Function Disconnect() As Boolean
    ReadOnly Property Connected() As Boolean

    Function SendMessage(ByVal xByteData As Byte()) As Boolean

    '傳送命令, 開機狀態讀取, 資料內容 
    Function ReadMessage() As Boolean

    'RS232 實作, 開機分兩階段, 讀取狀態, 讀取直到新行
    Function SendString(ByVal str As String, ByVal eof As String) As Boolean
    Function ReadString(ByVal vEOFValue As String) As Boolean

    '傳遞緩衝區的內容
    Function GetString() As String
    Function GetByteData() As Byte()
    Sub ClearRevBuffer()
    Function SendMsgCount(ByVal xByteData As Byte()) As Boolean

    '顯示
    Function Name() As String
End Interface
