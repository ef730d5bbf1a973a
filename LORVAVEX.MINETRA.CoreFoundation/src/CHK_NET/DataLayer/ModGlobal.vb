' Exposes the database scripts as public strings, each filled from its DatabaseScripts builder
' when the module is first used, so callers share one copy instead of rebuilding the text. The
' eBook, Pass, Welravia and Minetra databases each have a create and an upgrade script.
Namespace CHK_NET.DataLayer
Public Module ModGlobal
    'My SQL Constants
    Public eBookCreateDatabaseScript As String = DatabaseScripts.eBookCreateDatabase()
    Public PassCreateDatabaseScript As String = DatabaseScripts.PassCreateDatabase()
    Public WelraviaCreateDatabaseScript As String = DatabaseScripts.WelraviaCreateDatabase()
    Public eBookUpgradeScript As String = DatabaseScripts.eBookUpgrade()
    Public PassUpgradeScript As String = DatabaseScripts.PassUpgrade()

    Public WelraviaUpgradeScript As String = DatabaseScripts.WelraviaUpgrade()
    ''' <summary>
    ''' The next three scripts have creation versions only, with no upgrade counterpart.
    ''' </summary>
    Public SPUpdateRelationalCreateScript As String = DatabaseScripts.SPUpdateRelationalCreate()
    Public SPSaveRelationalCreateScript As String = DatabaseScripts.SPSaveRelationalCreate()
    Public SplitFunctionCreateScript As String = DatabaseScripts.SplitFunctionCreate()

    Public MinetraCreateDatabaseScript As String = DatabaseScripts.MinetraCreateDatabase()
    Public MinetraUpgradeScript As String = DatabaseScripts.MinetraUpgrade()
End Module
End Namespace
