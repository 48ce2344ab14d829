Imports System.Data
Imports Com.Fennono.DigitalFilesToolKits.DataAcess

''' <summary>The data-access library against the database that start-db.sh starts, through ODBC.</summary>
Public Class DataAccessTests
    ''' <summary>
    ''' When TOOLKITS_ODBC is set, it overrides the default PostgreSQL connection string.
    ''' </summary>
    Shared ReadOnly Connection As String = If(Environment.GetEnvironmentVariable("TOOLKITS_ODBC"),
        "Driver={PostgreSQL Unicode};Server=localhost;Port=5432;Database=toolkits;Uid=toolkits;Pwd=toolkits;")

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with empty tables and reset
    ''' connection settings, including after RulesAndErrorPaths switches to ADODB.
    ''' </summary>
    Sub New()
        configuration.連結方式 = configuration.ConnectionType.ODBC
        configuration.連結字串 = Connection
        CommonDB.ExecuteModifyQueries({"drop table if exists files", "drop table if exists results",
                                       "create table files (id int primary key, name varchar(50))",
                                       "create table results (id int primary key, result varchar(20))"})
    End Sub

    ''' <summary>
    ''' Turns each row into its values joined with "|"; for example, id 1 with name a.txt becomes
    ''' "1|a.txt".
    ''' </summary>
    Shared Function Rows(table As DataTable) As String()
        Return table.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    <Fact>
    Sub CommonDbInsertsSelectsUpdatesAndDeletes()
        Assert.True(CommonDB.ObjectInsert("id=1,name='a.txt'", "files"))
        ' The comma and equals sign inside the quoted value are stored intact, which shows the
        ' assignment list is not split inside quotes.
        Assert.True(CommonDB.ObjectInsert("id=2,name='b,c=d.txt'", "files"))
        Assert.Equal({"1|a.txt", "2|b,c=d.txt"}, Rows(CommonDB.Select("id, name", "", "files order by id")))
        Assert.True(CommonDB.ObjectUpdate("name='c.txt'", "id = 2", "files"))
        Assert.True(CommonDB.ObjectDelete("id = 1", "files"))
        Assert.Equal({"2|c.txt"}, Rows(CommonDB.ExecuteSelectQuery("select id, name from files")))
        Dim action As New DBAction
        action.AddCommand({"insert into files values (3, 'd.txt')", "delete from files where id = 2"})
        Assert.True(action.Execute())
        ' ExecuteModifyQueries accepts an ArrayList as well as an array.
        Assert.True(CommonDB.ExecuteModifyQueries(New ArrayList From {"update files set name = 'e.txt'"}))
        Assert.Equal({"3|e.txt"}, Rows(CommonDB.ExecuteSelectQuery("select id, name from files")))
    End Sub

    <Fact>
    Sub MultiDbTransactionCommitsAllOrRollsBack()
        Dim both = {New MultiDBSetting With {.連結方式 = configuration.ConnectionType.ODBC, .連結字串 = Connection, .Queries = {"insert into files values (1, 'a.txt')"}},
                    New MultiDBSetting With {.連結方式 = configuration.ConnectionType.ODBC, .連結字串 = Connection, .Queries = {"insert into results values (1, 'ok')"}}}
        Assert.True(MultiDBTransaction.Execute(both))
        Assert.Equal({"1|a.txt"}, Rows(CommonDB.ExecuteSelectQuery("select id, name from files")))
        Assert.Equal({"1|ok"}, Rows(CommonDB.ExecuteSelectQuery("select id, result from results")))

        ' The duplicate id in results makes the second setting fail, and the single expected files
        ' row shows that the first setting's insert was rolled back too.
        both(0).Queries = {"insert into files values (2, 'b.txt')"}
        both(1).Queries = {"insert into results values (1, 'duplicate')"}
        Assert.False(MultiDBTransaction.Execute(both))
        Assert.Equal({"1|a.txt"}, Rows(CommonDB.ExecuteSelectQuery("select id, name from files")))

        ' With an unreachable port in the second setting, Execute throws instead of returning
        ' False, and the count of idle-in-transaction sessions shows the first connection was not
        ' left open inside a transaction.
        both(0).Queries = {"select 1"}
        both(1).連結字串 = "Driver={PostgreSQL Unicode};Server=localhost;Port=1;"
        Assert.ThrowsAny(Of Exception)(Function() MultiDBTransaction.Execute(both))
        Assert.Equal({"0"}, Rows(CommonDB.ExecuteSelectQuery("select count(*) from pg_stat_activity where state = 'idle in transaction'")))
    End Sub

    <Fact>
    Sub RulesAndErrorPaths()
        CommonDB.ObjectInsert("id=1,name='a.txt'", "files")
        ' A condition of "1=1" is refused with False, and the row stays.
        Assert.False(CommonDB.ObjectDelete("1=1", "files"))
        Assert.Equal({"1|a.txt"}, Rows(CommonDB.ExecuteSelectQuery("select id, name from files")))

        ' A failing select does not throw; it returns a table named ErrorTable whose first row
        ' carries the driver's message.
        Dim failed = CommonDB.ExecuteSelectQuery("select * from no_such_table")
        Assert.Equal("ErrorTable", failed.TableName)
        Assert.Equal({"Message", "Native", "Source", "SQL"}, failed.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        Assert.Contains("no_such_table", CStr(failed.Rows(0)("Message")))

        Assert.Throws(Of Exception)(Function() CommonDB.ExecuteModifyQuery("insert into files values (1, 'again')"))
        ' The duplicate in the second statement also undoes the first statement's insert, so the
        ' batch applies all of its statements or none.
        Assert.Throws(Of Exception)(Function() CommonDB.ExecuteModifyQueries({"insert into files values (2, 'b.txt')", "insert into files values (1, 'again')"}))
        Assert.Equal({"1|a.txt"}, Rows(CommonDB.ExecuteSelectQuery("select id, name from files")))

        ' ADODB is rejected by both entry points with the same message text.
        configuration.連結方式 = configuration.ConnectionType.ADODB
        Assert.Equal("未定義的連結方式", Assert.Throws(Of Exception)(Function() CommonDB.ExecuteSelectQuery("select 1")).Message)
        Assert.Equal("未定義的連結方式", Assert.Throws(Of Exception)(
            Function() MultiDBTransaction.Execute({New MultiDBSetting With {.連結方式 = configuration.ConnectionType.ADODB}})).Message)
    End Sub
End Class
