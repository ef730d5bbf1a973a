Imports LORVAVEX.EVRERA
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

Namespace Chk_Net.BusinessLayer
''' <summary>
''' The projects as the program reaches them: those kept in the corporate database
''' ([GLOBAL].CONFIG_CORP, Corp.BusinessLayer.CLS_Projects_BAL) and the connections to a project's
''' databases.
''' </summary>
Public Class CLS_Project

    ''' <summary>
    ''' Every project, read back from its row in the corporate database.
    ''' </summary>
    Public Function DeserializeProjects() As List(Of CLS_ProjectInfo)
        Return Corp.BusinessLayer.CLS_Projects_BAL.GetProjects([GLOBAL].CONFIG_CORP.DbMinetraConnectionString, 0)
    End Function

    ''' <summary>
    ''' MinetraCorpConnection: the connection string of the project's Minetra database (MinetraServer,
    ''' MinetraUser, MinetraPassword, MinetraDatabase).
    ''' </summary>
    Public Function GetConnectionStringsObject(ByVal Project As CLS_ProjectInfo) As Object
        Return New With {.MinetraCorpConnection = String.Format([GLOBAL].PLAINTEXT_CONNECTION_STRING, Project.MinetraServer, Project.MinetraUser, Project.MinetraPassword, Project.MinetraDatabase)}
    End Function

End Class
End Namespace
