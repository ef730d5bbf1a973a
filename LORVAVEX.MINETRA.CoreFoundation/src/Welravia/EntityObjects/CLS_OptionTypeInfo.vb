Namespace Welravia.EntityObjects
Public Class CLS_OptionTypeInfo
#Region "atributos"
    ''' <summary>
    ''' Members take implicit values from None = 0 to DLL = 12, so an unset Integer reads as None. A
    ''' member inserted mid-list shifts every later value, so add new ones at the end.
    ''' </summary>
    Public Enum eMinetraElement As Integer
        None
        Book
        Vista
        Reporte
        CuboDeDatos
        Subconjunto
        Integrador
        Procedimiento
        ListaDeTareas
        Dashboard
        IntegradorV2
        ControlCalendario
        DLL
    End Enum
    ''' <summary>
    ''' These hold database column names, which differ from the property names, so they follow the
    ''' schema, not the properties.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "Id" ''Do not translate (only enter at database)
        Public Const Name As String = "tipo02" ''Do not translate (only enter at database)
        Public Const Path As String = "ruta02" ''Do not translate (only enter at database)
        Public Const IconPath As String = "icon02" ''Do not translate (only enter at database)
    End Class
#End Region
#Region "constructores"
    ''' <summary>
    ''' Strings start empty rather than Nothing. Id stays 0.
    ''' </summary>
    Public Sub New()
        Me.OptionType = String.Empty
        Me.Path = String.Empty
        Me.Icon = String.Empty
    End Sub
#End Region
#Region "propiedades"
    Public Property Id As Integer
    Public Property OptionType As String
    Public Property Path As String
    Public Property Icon As String
#End Region

#Region "metodos"

#End Region

End Class
End Namespace
