Option Strict On
Option Explicit On

Namespace ABCP.EntityObjects
    ''' <summary>
    ''' One subsystem. Every column except Id carries the 99 suffix.
    ''' </summary>
    Public Class CLS_SystemInfo
        ''' <summary>
        ''' Id maps to the plain ID column, the same column name CLS_MessageInfo.FieldName uses for
        ''' its Id.
        ''' </summary>
        Public Property Id As Integer
        Public Property Code As String
        Public Property Description As String
        Public Property WorkingPath As String

        ''' <summary>
        ''' Constants match the properties only by sharing their names, so renaming either side
        ''' still compiles but breaks that pairing.
        ''' </summary>
        Public Class FieldName
            Public Const Id As String = "ID"
            Public Const Code As String = "CVESIS99"
            Public Const Description As String = "DESSIS99"
            Public Const WorkingPath As String = "DIRTRA99"
        End Class
    End Class
End Namespace
