Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.BusinessLayer

' Parameterised SQL through CLS_BaseDataObject and the SQL Server stand-in.
Public Class CLS_BaseDataObjectTests

    <Fact>
    Public Sub RunsStatementsWithTheirParameters()
        UseShippedConfig()
        Dim data As New CLS_BaseDataObject()
        ' A table named with a full GUID keeps runs and tests apart on the shared database.
        Dim table As String = "TAB_" & Guid.NewGuid().ToString("N")
        data.ExecuteNonQuery("CREATE TABLE " & table & " (Clave INT, Nombre NVARCHAR(50))", Nothing, Nothing)

        ' ExecuteNonQuery returns the affected row count, which is 1 for a single insert.
        Assert.Equal(1, data.ExecuteNonQuery("INSERT INTO " & table & " (Clave, Nombre) VALUES (@Clave, @Nombre)", {"@Clave", "@Nombre"}, {7, "Siete"}))
        Assert.Equal("Siete", data.ExecuteScalar("SELECT Nombre FROM " & table & " WHERE Clave = @Clave", {"@Clave"}, {7}))
        ' A query that matches no row gives Nothing from ExecuteScalar.
        Assert.Null(data.ExecuteScalar("SELECT Nombre FROM " & table & " WHERE Clave = @Clave", {"@Clave"}, {8}))
        Dim rows As DataTable = data.ExecuteDatatable("SELECT Clave FROM " & table & " WHERE Nombre = @Nombre", {"@Nombre"}, {"Siete"})
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal(7, CInt(rows.Rows(0)("Clave")))
    End Sub

    <Fact>
    Public Sub AFailingStatementGivesItsConnectionBack()
        UseShippedConfig()
        Dim data As New CLS_BaseDataObject()
        ' One pooled connection: a call that keeps it makes the next one wait and fail.
        data.ConnectionString = New SqlConnectionStringBuilder(data.ConnectionString) With {.MaxPoolSize = 1, .ConnectTimeout = 5}.ConnectionString
        Dim missing As String = "SELECT * FROM TAB_" & Guid.NewGuid().ToString("N")
        ' Each of the three calls fails on a missing table; if any call kept the one pooled
        ' connection, the final query would wait 5 seconds and fail.
        Assert.ThrowsAny(Of SqlException)(Function() data.ExecuteNonQuery(missing, Nothing, Nothing))
        Assert.ThrowsAny(Of SqlException)(Function() data.ExecuteScalar(missing, Nothing, Nothing))
        Assert.ThrowsAny(Of SqlException)(Function() data.ExecuteDatatable(missing, Nothing, Nothing))
        ' This succeeds only if all three failing calls released the connection.
        Assert.Equal(1, CInt(data.ExecuteScalar("SELECT 1", Nothing, Nothing)))
    End Sub

    ''' <summary>
    ''' The shipped configuration (Config.xml beside the tests, pointing at the SQL Server stand-in) as [GLOBAL].CONFIG.
    ''' </summary>
    Friend Shared Sub UseShippedConfig()
        ' Reads the "Config" file from the folder of the test assembly.
        Dim config As New CLS_Config99("Config", IO.Path.GetDirectoryName(GetType(CLS_BaseDataObjectTests).Assembly.Location))
        config.Read()
        ' Other test classes read SystemConnectionString from this global right after calling
        ' here.
        LORVAVEX.EVRERA.GLOBAL.CONFIG = config
    End Sub

End Class
