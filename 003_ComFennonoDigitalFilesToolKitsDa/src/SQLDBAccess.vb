''' <summary>
''' Runs SQL through SqlClient, using one connection object built from the stored connection string.
''' select fills a DataSet table named "datas". Unlike the ODBC and OleDb versions, it catches every
''' exception and returns an "ErrorTable" with a single Message column holding the exception's full
''' text, so a failed query never throws from here. InsertDeleteUpdate and multiInsert open the
''' connection, run their statements in one transaction, and commit, returning True. Any statement
''' error rolls the transaction back and throws a new Exception with the original text. Errors from
''' Open or BeginTransaction occur before the Try and propagate unchanged.
''' </summary>
Public Class SQLDBAccess
    Inherits BaseDBAccess
    Public myConnection As SqlClient.SqlConnection
    Public Sub New(ByVal ConnectionString As String)
        MyBase.New(ConnectionString)
        myConnection = New SqlClient.SqlConnection(dsn)
    End Sub
    Public Overrides Function [select](SqlString As String) As DataTable
        Dim DataSadapter As New SqlClient.SqlDataAdapter(SqlString, myConnection)
        Dim MyDataSet As New DataSet

        Try
            DataSadapter.Fill(MyDataSet, "datas")
            Return MyDataSet.Tables("datas")
        Catch e As Exception
            Dim table As New DataTable
            table.TableName = "ErrorTable"
            table.Columns.Add("Message", GetType(String))
            table.Rows.Add(e.ToString)
            Return table
        End Try
    End Function

    Public Overrides Function InsertDeleteUpdate(SQLString As String) As Boolean
        Dim myCommand As New SqlClient.SqlCommand
        myConnection.Open()
        myCommand.Connection = myConnection
        Dim myTrans As SqlClient.SqlTransaction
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
        Dim myCommand As New SqlClient.SqlCommand
        myConnection.Open()
        myCommand.Connection = myConnection
        Dim myTrans As SqlClient.SqlTransaction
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
