''' <summary>
''' Runs SQL through OleDb, using one connection object built from the stored connection string.
''' select fills a DataSet table named "datas" through a data adapter that manages opening and
''' closing. Only an OleDbException is caught; it becomes a returned "ErrorTable" with a row per
''' provider error (message, native code, source, and SQLSTATE under the column SQL), so callers
''' must check the table name to detect failure. InsertDeleteUpdate runs one statement and
''' multiInsert runs an array in order, each inside a single transaction. A failure rolls back and
''' rethrows as a new Exception holding the original text. An empty array commits an empty
''' transaction and returns True. The connection is closed in Finally.
''' </summary>
Public Class OLEDBAccess
    Inherits BaseDBAccess
    Public myConnection As OleDb.OleDbConnection
    Public Sub New(ConnectionString As String)
        MyBase.New(ConnectionString)
        myConnection = New OleDb.OleDbConnection(dsn)
    End Sub
    Public Overrides Function [select](SqlString As String) As DataTable
        Dim DataSadapter As New OleDb.OleDbDataAdapter(SqlString, myConnection)
        Dim MyDataSet As New DataSet
        Try
            DataSadapter.Fill(MyDataSet, "datas")
            Return MyDataSet.Tables("datas")
        Catch ex As OleDb.OleDbException
            Dim table As New DataTable
            table.TableName = "ErrorTable"
            table.Columns.Add("Message", GetType(String))
            table.Columns.Add("Native", GetType(Integer))
            table.Columns.Add("Source", GetType(String))
            table.Columns.Add("SQL", GetType(String))
            For i As Integer = 0 To ex.Errors.Count - 1
                table.Rows.Add(ex.Errors.Item(i).Message,
                                ex.Errors.Item(i).NativeError,
                                ex.Errors.Item(i).Source,
                                ex.Errors.Item(i).SQLState)
            Next
            Return table
        End Try
    End Function

    Public Overrides Function InsertDeleteUpdate(SQLString As String) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        myConnection.Open()
        myCommand.Connection = myConnection
        Dim myTrans As OleDb.OleDbTransaction
        myTrans = myConnection.BeginTransaction
        myCommand.Transaction = myTrans
        Try
            myCommand.CommandText = SQLString
            myCommand.ExecuteNonQuery()
            myTrans.Commit()
            Return True
        Catch ex As Exception
            myTrans.Rollback()
            Throw New Exception(ex.ToString)
        Finally
            myConnection.Close()
        End Try
    End Function
    Public Overrides Function multiInsert(SQLStrings() As String) As Boolean
        Dim myCommand As New OleDb.OleDbCommand
        myConnection.Open()
        myCommand.Connection = myConnection
        Dim myTrans As OleDb.OleDbTransaction
        myTrans = myConnection.BeginTransaction
        myCommand.Transaction = myTrans
        Try
            For Each SQLString As String In SQLStrings
                myCommand.CommandText = SQLString
                myCommand.ExecuteNonQuery()
            Next
            myTrans.Commit()
            Return True
        Catch ex As Exception
            myTrans.Rollback()
            Throw New Exception(ex.ToString)
        Finally
            myConnection.Close()
        End Try
    End Function

End Class
