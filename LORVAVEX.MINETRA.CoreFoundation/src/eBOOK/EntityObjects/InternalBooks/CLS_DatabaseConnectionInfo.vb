' Holds the connection settings for one program section (database type, server, database, user
' name and password), with nested constants naming each stored value.
Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_DatabaseConnectionInfo
        Public Class FieldName
            Public Const Id As String = "num_doc"
            Public Const ProgramName As String = "eProgramName"
            Public Const ProgramSectionName As String = "eProgramSectionName"
            Public Const DatabaseType As String = "eDatabaseType"
            Public Const Server As String = "eServer"
            Public Const Database As String = "eDatabase"
            Public Const UserName As String = "eUserName"
            Public Const Password As String = "ePassword"
        End Class

        ''' <summary>
        ''' SQL is the only member and has value 0, so a new object's DatabaseType is SQL.
        ''' </summary>
        Public Enum eDatabaseType
            SQL
        End Enum

        Public Sub New()


        End Sub

        Property Id As Integer
        ''' <summary>
        ''' String settings start empty rather than Nothing, so they can be read or joined without a
        ''' null check.
        ''' </summary>
        Property ProgramName As String = String.Empty
        Property ProgramSectionName As String = String.Empty
        Property DatabaseType As eDatabaseType
        Property Server As String = String.Empty
        Property Database As String = String.Empty
        Property UserName As String = String.Empty
        Property Password As String = String.Empty
    End Class
End Namespace
