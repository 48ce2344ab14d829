''' <summary>
''' Pairs one database's provider type and connection string with the statements that
''' MultiDBTransaction.Execute runs there.
''' </summary>
Public Structure MultiDBSetting
    Public 連結方式 As configuration.ConnectionType
    Public 連結字串 As String
    Public Queries As String()
End Structure
