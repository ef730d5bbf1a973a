Namespace Welravia.EntityObjects
''' <summary>
''' One menu option. ParentId holds the Id of the parent option, which links the options into a
''' tree.
''' </summary>
Public Class CLS_MenuInfo

    ''' <summary>
    ''' Identificador de la opcion de menu
    ''' </summary>
    Public Property Id() As Integer

    ''' <summary>
    ''' Identificador de la opcion de menu padre
    ''' </summary>
    Public Property ParentId() As Integer

    ''' <summary>
    ''' Codigo del menu <br />
    ''' Ej. 000.000.000
    ''' </summary>
    Public Property Code() As String = String.Empty

    ''' <summary>
    ''' Nombre de la opcion de menu
    ''' </summary>
    Public Property OptionName() As String = String.Empty

    ''' <summary>
    ''' Descripcion de la opcion de menu
    ''' </summary>
    Public Property Description() As String = String.Empty

    ''' <summary>
    ''' Propiedad que indica si la asociacion esta activa o no
    ''' </summary>
    Public Property IsActive() As Boolean

    ''' <summary>
    ''' Indica si la opcion de menu es ejecutada mediante atajo o no <br />
    ''' En caso de que necesite ejecucion por Shortcut de être True el parametro, si no False
    ''' </summary>
    Public Property IsShortcut() As Boolean

    ''' <summary>
    ''' Permiso asociado a la opcion de menu
    ''' </summary>
    Public Property Permit() As Integer

    ''' <summary>
    ''' Id del sistema
    ''' </summary>
    Public Property SystemId() As Integer

    ''' <summary>
    ''' Codigo de programa para identificar las opciones de menu
    ''' </summary>
    Public Property ProgramCode() As String

    ''' <summary>
    ''' Nombre unico para identificar la opcion de menu
    ''' </summary>
    Public Property UniqueName() As String = String.Empty

#Region "Nested Types"
    ''' <summary>
    ''' There are no column constants for IsShortcut, Permit or SystemId.
    ''' </summary>
    Public Class FieldName
        Public Const Id As String = "Id"
        Public Const ParentId As String = "IdPadre00"
        Public Const Code As String = "Claves00"
        Public Const OptionName As String = "Opcion00"
        ''' <summary>
        ''' This column backs the Description property, even though the constant is named
        ''' OptionDescription.
        ''' </summary>
        Public Const OptionDescription As String = "Descri00"
        Public Const IsActive As String = "Activa00"
        Public Const ProgramCode As String = "ProgramCode00"
        Public Const UniqueName As String = "UniqueName00"
    End Class
#End Region
End Class
End Namespace
