''' <summary>
''' Base contract for the provider-specific access classes: the constructor keeps the connection
''' string in dsn, and subclasses implement querying, running one statement, and running a batch of
''' statements.
''' </summary>
Public MustInherit Class BaseDBAccess
    Public dsn As String
    Public MustOverride Function [select](ByVal SqlString As String) As DataTable
    Public MustOverride Function InsertDeleteUpdate(ByVal SQLString As String) As Boolean
    Public MustOverride Function multiInsert(ByVal SQLStrings() As String) As Boolean
    Public Sub New(ByVal ConnectionString As String)
        dsn = ConnectionString
    End Sub
End Class
