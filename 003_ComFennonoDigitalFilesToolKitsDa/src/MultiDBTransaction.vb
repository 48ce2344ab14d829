Imports System.Data.SqlClient


Public Class MultiDBTransaction
    ''' <summary>
    ''' Each transaction class opens its connection and begins a transaction in its constructor, so
    ''' a bad connection string or an unreachable server shows up here as an exception.
    ''' </summary>
    Friend Shared Function IniDBTransaction(ConnectionString As String, DBType As configuration.ConnectionType) As BaseDBTransaction
        Select Case DBType
            Case configuration.ConnectionType.OleDB
                Return New OLEDB_Transaction(ConnectionString)
            Case configuration.ConnectionType.SQLClient
                Return New SQLDBTransaction(ConnectionString)
            Case configuration.ConnectionType.ODBC
                Return New ODBC_Transaction(ConnectionString)
            Case Else
                Throw New Exception("未定義的連結方式")
        End Select
    End Function
    ''' <summary>
    ''' Trans holds one pending transaction per processed setting, at the same index as in MDBS.
    ''' Nothing is committed until every setting has run its queries successfully. An empty array
    ''' skips both loops and returns True.
    ''' </summary>
    Public Shared Function Execute(MDBS() As MultiDBSetting) As Boolean
        Dim Trans As New ArrayList
        For i As Integer = 0 To MDBS.Length - 1
            Dim myConnection As BaseDBTransaction
            Try
                myConnection = IniDBTransaction(MDBS(i).連結字串, MDBS(i).連結方式)
            Catch
                '連結失敗時取消先前資料庫所做的動作
                For RollbackCount As Integer = i - 1 To 0 Step -1
                    CType(Trans.Item(RollbackCount), BaseDBTransaction).Rollback()
                Next
                Throw
            End Try
            ' A failing ExecuteQueries has already rolled back and closed its own connection, so
            ' it is never added to Trans, and only the earlier entries are rolled back here.
            If myConnection.ExecuteQueries(MDBS(i).Queries) Then
                Trans.Add(myConnection)
            Else
                '取消所做的動作
                For RollbackCount As Integer = i - 1 To 0 Step -1
                    CType(Trans.Item(RollbackCount), BaseDBTransaction).Rollback()
                Next
                Return False
            End If
        Next
        ' This loop is reached only when every setting succeeded, so Trans has exactly MDBS.Length
        ' entries. They are committed in settings order, and each Commit also closes that entry's
        ' connection.
        For CommitCount As Integer = 0 To MDBS.Length - 1
            CType(Trans.Item(CommitCount), BaseDBTransaction).Commit()
        Next
        Return True
    End Function
End Class
''' <summary>
''' Each instance carries one transaction. ExecuteQueries runs statements inside it and returns
''' False after rolling back and closing. Commit or Rollback ends the transaction and closes the
''' connection, so the object cannot be used again afterwards.
''' </summary>
Public MustInherit Class BaseDBTransaction
    Public MustOverride Function ExecuteQueries(SQLStrings() As String) As Boolean
    Public MustOverride Sub Commit()
    Public MustOverride Sub Rollback()
End Class
Public Class SQLDBTransaction
    Inherits BaseDBTransaction

    Private myConnection As SqlClient.SqlConnection
    Private myTrans As SqlClient.SqlTransaction
    Private myCommand As SqlClient.SqlCommand

    ''' <summary>
    ''' Opening the connection and beginning the transaction here means the instance holds an open
    ''' connection from construction until Commit, Rollback or a failed ExecuteQueries.
    ''' </summary>
    Public Sub New(ConnectionString As String)
        myConnection = New SqlClient.SqlConnection(ConnectionString)
        myCommand = New SqlClient.SqlCommand
        myConnection.Open()
        myCommand.Connection = myConnection
        myTrans = myConnection.BeginTransaction
        myCommand.Transaction = myTrans
    End Sub
    ''' <summary>
    ''' One command object is reused, with its CommandText replaced for each statement. The first
    ''' failing statement stops the loop, and the statements already run are undone by the rollback.
    ''' </summary>
    Public Overrides Function ExecuteQueries(SQLStrings() As String) As Boolean
        Try
            For Each SQLString As String In SQLStrings
                myCommand.CommandText = SQLString
                myCommand.ExecuteNonQuery()
            Next
            Return True
        Catch
            myTrans.Rollback()
            myConnection.Close()
            Return False
        End Try
    End Function
    Public Overrides Sub Commit()
        myTrans.Commit()
        myConnection.Close()
    End Sub
    Public Overrides Sub Rollback()
        myTrans.Rollback()
        myConnection.Close()
    End Sub
End Class
Public Class OLEDB_Transaction
    Inherits BaseDBTransaction

    Private myConnection As OleDb.OleDbConnection
    Private myTrans As OleDb.OleDbTransaction
    Private myCommand As OleDb.OleDbCommand
    ''' <summary>
    ''' Follows the same open-then-begin order as the SqlClient version, using OleDb types.
    ''' </summary>
    Public Sub New(ConnectionString As String)
        myConnection = New OleDb.OleDbConnection(ConnectionString)
        myCommand = New OleDb.OleDbCommand
        myConnection.Open()
        myCommand.Connection = myConnection
        myTrans = myConnection.BeginTransaction
        myCommand.Transaction = myTrans
    End Sub
    ''' <summary>
    ''' If any statement fails, the catch rolls back and closes the connection, so Commit or
    ''' Rollback must not be called afterwards.
    ''' </summary>
    Public Overrides Function ExecuteQueries(SQLStrings() As String) As Boolean
        Try
            For Each SQLString As String In SQLStrings
                myCommand.CommandText = SQLString
                myCommand.ExecuteNonQuery()
            Next
            Return True
        Catch
            myTrans.Rollback()
            myConnection.Close()
            Return False
        End Try
    End Function
    Public Overrides Sub Commit()
        myTrans.Commit()
        myConnection.Close()
    End Sub
    Public Overrides Sub Rollback()
        myTrans.Rollback()
        myConnection.Close()
    End Sub

End Class
Public Class ODBC_Transaction
    Inherits BaseDBTransaction

    Private myConnection As Odbc.OdbcConnection
    Private myTrans As Odbc.OdbcTransaction
    Private myCommand As Odbc.OdbcCommand
    ''' <summary>
    ''' Follows the same open-then-begin order as the other transaction classes, using Odbc types.
    ''' </summary>
    Public Sub New(ConnectionString As String)
        myConnection = New Odbc.OdbcConnection(ConnectionString)
        myCommand = New Odbc.OdbcCommand
        myConnection.Open()
        myCommand.Connection = myConnection
        myTrans = myConnection.BeginTransaction
        myCommand.Transaction = myTrans
    End Sub
    ''' <summary>
    ''' Returns False after rolling back and closing the connection on the first failing statement.
    ''' An empty array runs nothing and returns True.
    ''' </summary>
    Public Overrides Function ExecuteQueries(SQLStrings() As String) As Boolean
        Try
            For Each SQLString As String In SQLStrings
                myCommand.CommandText = SQLString
                myCommand.ExecuteNonQuery()
            Next
            Return True
        Catch
            myTrans.Rollback()
            myConnection.Close()
            Return False
        End Try
    End Function
    Public Overrides Sub Commit()
        myTrans.Commit()
        myConnection.Close()
    End Sub
    Public Overrides Sub Rollback()
        myTrans.Rollback()
        myConnection.Close()
    End Sub

End Class
