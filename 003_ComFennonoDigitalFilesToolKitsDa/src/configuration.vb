''' <summary>
''' Shared settings that CommonDB.IniDBAccess reads on every call: a connection string assigned once
''' by the shared constructor, and a connection type that defaults to SQLClient.
''' </summary>
Public Class configuration
    Public Shared 連結字串 As String = ""
    Public Enum ConnectionType
        SQLClient = 0
        OracleClient = 1
        ODPNET9 = 2
        ODPNET10 = 3
        OleDB = 4
        ODBC = 5
        ADODB = 6
    End Enum
    Public Shared 連結方式 As ConnectionType = ConnectionType.SQLClient
    Shared Sub New()
        '讀入資料庫連結資訊
        連結字串 = "data source=localhost;initial catalog=IFDWorkFlow_SELVIMEX;password=YOUR_PASSWORD;user id=sa"
    End Sub
End Class
