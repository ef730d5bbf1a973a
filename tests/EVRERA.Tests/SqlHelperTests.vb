Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.DataAccess

' Data access through SqlHelper, System.Data.SqlClient and the SQL Server stand-in.
Public Class SqlHelperTests

    ''' <summary>The configuration file that ships with the program; it points at the stand-in.</summary>
    Friend Shared Function ShippedConfig() As CLS_Config99
        ' The configuration named Config is read from the folder that holds the test assembly.
        Dim config As New CLS_Config99("Config", IO.Path.GetDirectoryName(GetType(SqlHelperTests).Assembly.Location))
        config.Read()
        Return config
    End Function

    <Fact>
    Public Sub WritesAndReadsRowsAndRollsBackATransaction()
        Dim cs As String = ShippedConfig().SystemConnectionString
        ' A table name from a new GUID keeps each run's rows apart.
        Dim table As String = "SH_" & Guid.NewGuid().ToString("N")
        SqlHelper.ExecuteNonQuery("CREATE TABLE " & table & " (Id INT IDENTITY(1,1) PRIMARY KEY, Nombre NVARCHAR(50), Monto DECIMAL(18,2), Fecha DATETIME, Activo BIT)", cs)
        ' The parameters carry an apostrophe, a decimal, a leap-day date and a bit; row 0 below
        ' checks that each comes back unchanged.
        Using conn As New SqlConnection(cs), cmd As New SqlCommand("INSERT INTO " & table & " (Nombre, Monto, Fecha, Activo) VALUES (@Nombre, @Monto, @Fecha, @Activo)", conn)
            conn.Open()
            cmd.Parameters.AddWithValue("@Nombre", "O'Brien")
            cmd.Parameters.AddWithValue("@Monto", 12.5D)
            cmd.Parameters.AddWithValue("@Fecha", New DateTime(2024, 2, 29, 13, 45, 10))
            cmd.Parameters.AddWithValue("@Activo", True)
            Assert.Equal(1, cmd.ExecuteNonQuery())
        End Using
        ' The batch's two one-row inserts give 2 rows affected.
        Assert.Equal(2, SqlHelper.ExecuteNonQuery("INSERT INTO " & table & " (Nombre, Activo) VALUES ('Ana', 0); INSERT INTO " & table & " (Nombre) VALUES (N'Eva')", cs))

        Dim rows As DataTable = SqlHelper.ExecuteDatatable("SELECT * FROM " & table & " ORDER BY Id", cs)
        Assert.Equal(3, rows.Rows.Count)
        Assert.Equal("O'Brien", rows.Rows(0)("Nombre"))
        Assert.Equal(12.5D, CDec(rows.Rows(0)("Monto")))
        Assert.Equal(New DateTime(2024, 2, 29, 13, 45, 10), CDate(rows.Rows(0)("Fecha")))
        Assert.True(CBool(rows.Rows(0)("Activo")))
        Assert.Equal(DBNull.Value, rows.Rows(2)("Activo"))
        ' Only O'Brien has Activo 1; Ana has 0 and Eva NULL, so the count is 1.
        Assert.Equal(1, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM " & table & " WHERE Activo = 1", cs)))

        ' CHKConnections maps a connection string to a connection and its open transaction;
        ' GetCHKConnections hands back the pair registered here for cs.
        SqlHelper.CHKConnections = New Dictionary(Of String, Tuple(Of SqlConnection, SqlTransaction))
        Using conn As New SqlConnection(cs)
            conn.Open()
            SqlHelper.CHKConnections.Add(cs, Tuple.Create(conn, conn.BeginTransaction()))
            Dim chk As Tuple(Of SqlConnection, SqlTransaction) = SqlHelper.GetCHKConnections(cs)
            Using cmd As New SqlCommand("INSERT INTO " & table & " (Nombre) VALUES ('Luis')", chk.Item1, chk.Item2)
                cmd.ExecuteNonQuery()
            End Using
            ' The rollback undoes the Luis row, so the count taken after the map is cleared is
            ' still 3.
            chk.Item2.Rollback()
        End Using
        SqlHelper.CHKConnections = Nothing
        Assert.Equal(3, CInt(SqlHelper.ExecuteScalar("SELECT COUNT(*) FROM " & table, cs)))

        ' SqlHelper lets the server's SqlException for an unknown column reach the caller.
        Dim ex As SqlException = Assert.Throws(Of SqlException)(Function() SqlHelper.ExecuteScalar("SELECT Falta FROM " & table, cs))
        Assert.Contains("falta", ex.Message)
    End Sub

    <Fact>
    Public Sub ConnectionChecksPassOnTheServerAndFailOnAClosedPort()
        Dim config As CLS_Config99 = ShippedConfig()
        ' Both the helper's check of one string and the configuration's check of its databases
        ' pass on the configured server.
        Assert.True(SqlHelper.VerifyDatabaseConnection(config.SystemConnectionString))
        Assert.True(config.VerifyConnectionToDatabases())

        ' With the server moved to port 9 of the loopback address the helper's check returns
        ' False, while the configuration's check throws.
        config.Server = "127.0.0.1,9"
        Assert.False(SqlHelper.VerifyDatabaseConnection(config.SystemConnectionString))
        Assert.Throws(Of Exception)(Function() config.VerifyConnectionToDatabases())
    End Sub

End Class
