' Holds one log entry as plain properties. FieldName supplies a name string for each property, and
' eType numbers the kinds of logged event.
Namespace Welravia.EntityObjects
Public Class CLS_BitacoraInfo
#Region "Properties"
    Public Property Id() As Integer
    Public Property UserId() As Integer
    Public Property CreationDate() As DateTime
    ''' <summary>
    ''' A new instance has LogType 0, which matches no eType member because numbering starts at 1.
    ''' </summary>
    Public Property LogType() As eType
    Public Property Message() As String
    Public Property Station() As String
    Public Property ModuBita() As String
    Public Property FormBita() As String
    Public Property UsriniBita() As String
    Public Property ElmtBita() As Integer
    Public Property Version() As String
    Public Property UsrNameBita() As String
#End Region

#Region "Nested Types"
    ''' <summary>
    ''' Several names differ from their property names, for example UserId is "UserBita" and Message
    ''' is "DescBita", so use these constants rather than property names.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "Id"
        Public Const UserId As String = "UserBita"
        Public Const CreationDate As String = "FhaBita"
        Public Const LogType As String = "TipoBita"
        Public Const Message As String = "DescBita"
        Public Const Station As String = "NetBita"
        Public Const ModuBita As String = "ModuBita"
        Public Const FormBita As String = "FormBita"
        Public Const UsriniBita As String = "UsriniBita"
        Public Const ElmtBita As String = "ElmtBita"
        Public Const Version As String = "Version"
        Public Const UsrNameBita As String = "UsrNameBita"
    End Class

    Public Enum eType
        ''' <summary>
        ''' Later members count up from 1, so Logout is 2 and Form is 15. Inserting a member
        ''' renumbers every member after it.
        ''' </summary>
        Login = 1
        Logout
        EnterMenuOption
        ExitMenuOption
        SystemConfiguration
        Process
        GeneralError
        FirmaDeDocumento
        ClickABoton
        Execute
        Backup
        Satellites
        Chk_Version
        Bitacora
        Form
    End Enum
#End Region

End Class
End Namespace
