Imports System.Data.SqlClient


Public Class CommonDB
    ''' <summary>
    ''' Builds a new access object from the shared configuration on every call, so no connection or
    ''' object is reused between calls. Only OleDB, SQLClient and ODBC are handled; OracleClient,
    ''' ODPNET9, ODPNET10 and ADODB fall into Case Else and throw.
    ''' </summary>
    Friend Shared Function IniDBAccess() As BaseDBAccess
        Select Case configuration.連結方式
            Case configuration.ConnectionType.OleDB
                Return New OLEDBAccess(configuration.連結字串)
            Case configuration.ConnectionType.SQLClient
                Return New SQLDBAccess(configuration.連結字串)
            Case configuration.ConnectionType.ODBC
                Return New ODBCDBAccess(configuration.連結字串)
            Case Else
                Throw New Exception("未定義的連結方式")
        End Select
    End Function
    ''' <summary>
    ''' The where clause is added only when condition is longer than three characters: "id=5" is
    ''' appended, but "1=1" (three characters) is silently dropped and every row is read. condition
    ''' must not be Nothing, because its Length is read.
    ''' </summary>
    Public Shared Function [Select](DataMember As String, condition As String, TableName As String) As DataTable
        Dim SQLString As String = "select " + DataMember

        SQLString += " from " + TableName

        If condition.Length > 3 Then
            SQLString += " where " + condition
        End If
        Return ExecuteSelectQuery(SQLString)
    End Function
    ''' <summary>
    ''' The result comes from the provider's select, which can return an error table named
    ''' "ErrorTable" instead of throwing, so callers must check the table before using it.
    ''' </summary>
    Public Shared Function ExecuteSelectQuery(SQLString As String) As DataTable
        Dim myConnection As BaseDBAccess = IniDBAccess()
        Return myConnection.select(SQLString)
    End Function
    Public Shared Function ExecuteModifyQuery(SQLString As String) As Boolean
        Dim myConnection As BaseDBAccess = IniDBAccess()
        Return myConnection.InsertDeleteUpdate(SQLString)
    End Function
    Public Shared Function ExecuteModifyQueries(ByVal SQLString As String()) As Boolean
        Dim myConnection As BaseDBAccess = IniDBAccess()
        Return myConnection.multiInsert(SQLString)
    End Function

   ''' <summary>
   ''' An empty list gives len - 1 = -1, which declares a zero-length array, so an empty batch still
   ''' runs as one empty transaction. Every element must be a String, or CopyTo fails.
   ''' </summary>
   Public Shared Function ExecuteModifyQueries(ByVal SQLStringList As ArrayList) As Boolean
        Dim len As Integer = SQLStringList.Count
        Dim SQLString(len - 1) As String
        SQLStringList.CopyTo(SQLString)
        Return ExecuteModifyQueries(SQLString)
    End Function
    ''' <summary>
    ''' Uses the same three-character test as Select, so a short or empty condition produces an
    ''' UPDATE with no where clause that applies the SET to every row of the table.
    ''' </summary>
    Public Shared Function ObjectUpdate(DataMemberNameValue As String, condition As String, TableName As String) As Boolean
        Dim SQLString As String = "Update " + TableName + " SET " + DataMemberNameValue
        If condition.Length > 3 Then
            SQLString += " where " + condition
        End If
        Dim myAction As BaseDBAccess = IniDBAccess()
        Return myAction.InsertDeleteUpdate(SQLString)
    End Function
    ''' <summary>
    ''' Unlike ObjectUpdate, a condition of three characters or fewer returns False without touching
    ''' the database.
    ''' </summary>
    Public Shared Function ObjectDelete(condition As String, TableName As String) As Boolean
        Dim SQLString As String = "Delete from " + TableName
        If condition.Length > 3 Then
            SQLString += " where " + condition
        Else
            Return False
        End If

        Dim myAction As BaseDBAccess = IniDBAccess()
        Return myAction.InsertDeleteUpdate(SQLString)
    End Function
    Public Shared Function ObjectInsert(DataMemberNameValue As String, TableName As String) As Boolean
        Dim ds, vs As String
        ds = ""
        vs = ""
        Dim strs() As String
        ' Pairs split at commas outside quoted values, and each pair at its first "=".
        strs = Text.RegularExpressions.Regex.Split(DataMemberNameValue, ",(?=(?:[^']*'[^']*')*[^']*$)")
        ' For "a=1,b='x,y'" the split gives "a=1" and "b='x,y'", so ds becomes "a,b," and vs
        ' becomes "1,'x,y',". A pair with no "=" makes GetValue(1) throw, and "a=b=c" keeps "b=c"
        ' as the value.
        For Each s As String In strs
            ds += s.Split({"="c}, 2).GetValue(0).ToString + ","
            vs += s.Split({"="c}, 2).GetValue(1).ToString + ","
        Next
        ' Removes the trailing comma that the loop adds after each pair. The input must yield at
        ' least one pair, or the Substring length becomes negative.
        ds = ds.Substring(0, ds.Length - 1)
        vs = vs.Substring(0, vs.Length - 1)
        Dim SQLString As String = "Insert into " + TableName + " (" + ds + ") values (" + vs + ")"
        Dim myAction As BaseDBAccess = IniDBAccess()
        Return myAction.InsertDeleteUpdate(SQLString)
    End Function
End Class
