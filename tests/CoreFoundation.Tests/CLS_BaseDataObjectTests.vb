Imports LORVAVEX.EVRERA.BusinessLayer

' C33: parameterised SQL through CLS_BaseDataObject and the SQL Server stand-in.
Public Class CLS_BaseDataObjectTests

    <Fact>
    Public Sub RunsStatementsWithTheirParameters()
        UseShippedConfig()
        Dim data As New CLS_BaseDataObject()
        Dim table As String = "C33_" & Guid.NewGuid().ToString("N")
        data.ExecuteNonQuery("CREATE TABLE " & table & " (Clave INT, Nombre NVARCHAR(50))", Nothing, Nothing)

        Assert.Equal(1, data.ExecuteNonQuery("INSERT INTO " & table & " (Clave, Nombre) VALUES (@Clave, @Nombre)", {"@Clave", "@Nombre"}, {7, "Siete"}))
        Assert.Equal("Siete", data.ExecuteScalar("SELECT Nombre FROM " & table & " WHERE Clave = @Clave", {"@Clave"}, {7}))
        Assert.Null(data.ExecuteScalar("SELECT Nombre FROM " & table & " WHERE Clave = @Clave", {"@Clave"}, {8}))
        Dim rows As DataTable = data.ExecuteDatatable("SELECT Clave FROM " & table & " WHERE Nombre = @Nombre", {"@Nombre"}, {"Siete"})
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal(7, CInt(rows.Rows(0)("Clave")))
    End Sub

    ''' <summary>
    ''' The shipped configuration (Config.xml beside the tests, pointing at the SQL Server stand-in) as [GLOBAL].CONFIG.
    ''' </summary>
    Friend Shared Sub UseShippedConfig()
        Dim config As New CLS_Config99("Config", IO.Path.GetDirectoryName(GetType(CLS_BaseDataObjectTests).Assembly.Location))
        config.Read()
        LORVAVEX.EVRERA.GLOBAL.CONFIG = config
    End Sub

End Class
