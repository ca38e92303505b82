Imports Xunit

''' <summary>
''' Runs against the SQL Server stand-in (stubs/SqlServer) on 127.0.0.1,1433, which CI starts
''' before the tests. The scratch catalog's table and procedure are PostgreSQL DDL, as the
''' stand-in's README asks of database scripts.
''' </summary>
Public Class DbCommandServerTests

    <Fact>
    Public Sub QueryStatementAndProcedureRunOnTheServer()
        ' As ConnectionDialog does for Provider=sql.
        DbConnection.DefaultProvider = DataProvider.SqlClient
        DbConnection.Provider = DataProvider.SqlClient
        ' A new scratch catalog on each run.
        Dim catalog As String = "common_" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim connection As New DbConnection() With {.DataSource = "127.0.0.1,1433", .InitialCatalog = catalog, .UserId = "sa", .Password = "test"}
        Assert.False(connection.Exists())
        Assert.True(connection.Create())
        Assert.True(connection.Exists())
        Assert.True(connection.Check())
        DbCommand.DefaultConnection = connection

        DbCommand.ExecuteNonQuery("create table ST_TEST (TST_ID serial primary key, TST_NAME varchar(20), TST_DATUM timestamp(3));", False)
        DbCommand.ExecuteNonQuery("create function prc_insert_test(name varchar, inout anzahl integer, out retvalue integer) as $$ " &
                                  "begin insert into st_test (tst_name) values (name) returning -tst_id into retvalue; " &
                                  "select count(*) into anzahl from st_test; end $$ language plpgsql;", False)

        ' A parameterised statement.
        Dim insert As New DbCommand("insert into ST_TEST (TST_NAME, TST_DATUM) values (?, ?)")
        insert.Parameters.Add(New DbParameter("@name", GetType(String), "Albers"))
        insert.Parameters.Add(New DbParameter("@datum", GetType(DateTime), New DateTime(2024, 3, 5, 14, 30, 0)))
        insert.ShowErrors = False
        Assert.Equal(1, insert.ExecuteNonQuery())
        Assert.False(insert.HasErrors)

        ' A stored procedure with an output parameter and a return value (a new id).
        Dim proc As New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_TEST")
        proc.Parameters.Add(New DbParameter("@name", GetType(String), "Brandt"))
        proc.Parameters.Add(New DbParameter("@anzahl", GetType(Integer), ParameterDirection.Output))
        proc.HasResult = False
        proc.ShowErrors = False
        Dim ds As DataSet = CType(proc.Execute(), DataSet)
        Assert.False(proc.HasErrors)
        Assert.Equal("2", proc.GetParameter("@anzahl").Value)
        Assert.Equal(-2, proc.RetValue)
        Assert.Equal(2, ds.Tables("ResultRecord").Rows(0)("ResultId"))

        ' A query.
        Dim rows As New DataSet
        Assert.True(DbCommand.Fill(rows, "ST_TEST", "select TST_ID, TST_NAME, TST_DATUM from ST_TEST order by TST_ID", False))
        Assert.Equal(2, rows.Tables("ST_TEST").Rows.Count)
        Assert.Equal("Albers", rows.Tables("ST_TEST").Rows(0)("TST_NAME"))
        Assert.Equal(New DateTime(2024, 3, 5, 14, 30, 0), rows.Tables("ST_TEST").Rows(0)("TST_DATUM"))
        Assert.Equal("Brandt", rows.Tables("ST_TEST").Rows(1)("TST_NAME"))
    End Sub

    ''' <summary>
    ''' Create on a catalog that exists already (error 1801) succeeds, as on the OleDb path. A
    ''' message box stands for a failure: the timer closes it.
    ''' </summary>
    <Fact>
    Public Sub CreateOfAnExistingDatabaseSucceeds()
        DbConnection.DefaultProvider = DataProvider.SqlClient
        DbConnection.Provider = DataProvider.SqlClient
        Dim connection As New DbConnection() With {.DataSource = "127.0.0.1,1433", .InitialCatalog = "common_" & Guid.NewGuid().ToString("N").Substring(0, 8), .UserId = "sa", .Password = "test"}
        Assert.True(connection.Create())
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form).ToList().ForEach(Sub(form) form.Close())
        closer.Start()
        Try
            Assert.True(connection.Create())
        Finally
            closer.Stop()
        End Try
    End Sub

End Class
