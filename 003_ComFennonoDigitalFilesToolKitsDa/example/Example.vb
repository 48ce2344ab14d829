Imports Com.Fennono.DigitalFilesToolKits.DataAcess

''' <summary>
''' The data-access library against a real database through ODBC: CommonDB's insert, select, update
''' and delete, a DBAction, and MultiDBTransaction over two settings.
''' Usage: Example.exe "ODBC connection string"
''' </summary>
Module Example
    ''' <summary>
    ''' The ODBC connection string must be the first argument; configuration is shared state, so
    ''' every CommonDB call below uses what these two lines set.
    ''' </summary>
    Sub Main(args As String())
        configuration.連結方式 = configuration.ConnectionType.ODBC
        configuration.連結字串 = args(0)

        ' Dropping and recreating the table lets repeated runs start from an empty table.
        CommonDB.ExecuteModifyQueries({"drop table if exists example_files",
                                       "create table example_files (id int primary key, name varchar(50), result varchar(20))"})
        Console.WriteLine("ObjectInsert: " & CommonDB.ObjectInsert("id=1,name='a.txt',result='new'", "example_files"))
        Console.WriteLine("ObjectInsert: " & CommonDB.ObjectInsert("id=2,name='b.txt',result='new'", "example_files"))
        ' The order by clause travels in the table argument, and the empty second argument means
        ' no condition, so both rows print.
        Print(CommonDB.Select("id, name, result", "", "example_files order by id"))
        Console.WriteLine("ObjectUpdate: " & CommonDB.ObjectUpdate("result='checked'", "id = 1", "example_files"))
        Console.WriteLine("ObjectDelete: " & CommonDB.ObjectDelete("id = 2", "example_files"))
        ' Only row 1 remains at this point, now with result 'checked'.
        Print(CommonDB.ExecuteSelectQuery("select id, name, result from example_files order by id"))

        Dim action As New DBAction
        action.AddCommand({"insert into example_files values (3, 'c.txt', 'new')",
                           "update example_files set result = 'copied' where id = 3"})
        ' DBAction queues both statements and runs them on Execute, so row 3 ends as 'copied'.
        Console.WriteLine("DBAction.Execute: " & action.Execute())

        ' Both settings point at the same database; each one carries its own connection type,
        ' connection string and queries.
        Dim settings = {New MultiDBSetting With {.連結方式 = configuration.連結方式, .連結字串 = args(0),
                            .Queries = {"insert into example_files values (4, 'd.txt', 'first')"}},
                        New MultiDBSetting With {.連結方式 = configuration.連結方式, .連結字串 = args(0),
                            .Queries = {"insert into example_files values (5, 'e.txt', 'second')"}}}
        Console.WriteLine("MultiDBTransaction.Execute: " & MultiDBTransaction.Execute(settings))
        ' The expected rows are 1, 3, 4 and 5.
        Print(CommonDB.ExecuteSelectQuery("select id, name, result from example_files order by id"))
    End Sub

    Private Sub Print(table As DataTable)
        For Each row As DataRow In table.Rows
            Console.WriteLine("  " & String.Join(" | ", row.ItemArray))
        Next
    End Sub
End Module
