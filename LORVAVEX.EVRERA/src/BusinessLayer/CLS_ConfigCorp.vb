Namespace BusinessLayer
''' <summary>
''' Configuración corporativa ([GLOBAL].CONFIG_CORP): la cadena de conexión de la base de datos
''' principal (DbMinetra).
''' </summary>
Public Class CLS_ConfigCorp

    Public Property DbMinetraConnectionString As String

End Class
End Namespace
