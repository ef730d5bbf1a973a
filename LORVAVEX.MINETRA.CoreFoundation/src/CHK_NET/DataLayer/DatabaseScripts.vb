Namespace CHK_NET.DataLayer
''' <summary>
''' Los scripts de base de datos que ModGlobal guarda. Las tablas de database/ viajan en este
''' ensamblado como recursos ("database.&lt;tabla&gt;.sql") y son una sola base de datos: la configuración
''' dada apunta a ella las conexiones principal, "Pass" y "Welravia". MinetraCreateDatabase da todas,
''' en orden de nombre y separadas por GO como en sus archivos; los demás scripts no existen en
''' database/ (README, "Database and configuration") y dan una cadena vacía.
''' </summary>
Public NotInheritable Class DatabaseScripts

    Public Shared Function MinetraCreateDatabase() As String
        Dim Assembly = GetType(DatabaseScripts).Assembly
        Dim Script As New Text.StringBuilder
        For Each Name In Assembly.GetManifestResourceNames().Where(Function(n) n.StartsWith("database.")).OrderBy(Function(n) n, StringComparer.Ordinal)
            Using Reader As New IO.StreamReader(Assembly.GetManifestResourceStream(Name))
                Script.AppendLine(Reader.ReadToEnd())
            End Using
        Next
        Return Script.ToString()
    End Function

    Public Shared Function MinetraUpgrade() As String
        Return String.Empty
    End Function

    Public Shared Function eBookCreateDatabase() As String
        Return String.Empty
    End Function

    Public Shared Function eBookUpgrade() As String
        Return String.Empty
    End Function

    Public Shared Function PassCreateDatabase() As String
        Return String.Empty
    End Function

    Public Shared Function PassUpgrade() As String
        Return String.Empty
    End Function

    Public Shared Function WelraviaCreateDatabase() As String
        Return String.Empty
    End Function

    Public Shared Function WelraviaUpgrade() As String
        Return String.Empty
    End Function

    Public Shared Function SPUpdateRelationalCreate() As String
        Return String.Empty
    End Function

    Public Shared Function SPSaveRelationalCreate() As String
        Return String.Empty
    End Function

    Public Shared Function SplitFunctionCreate() As String
        Return String.Empty
    End Function

End Class
End Namespace
