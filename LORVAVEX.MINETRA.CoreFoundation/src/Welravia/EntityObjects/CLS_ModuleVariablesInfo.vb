' Holds one module-variable record as plain properties, with FieldName giving the database column
' name for each one. System.ComponentModel attributes set how a property grid labels, groups and
' edits each property; they do not affect storage. With no constructor, the strings start as
' Nothing and CreateDate as the default Date.
Imports System.ComponentModel
Namespace Welravia.EntityObjects
Public Class CLS_ModuleVariablesInfo
#Region "atributos"
    ''' <summary>
    ''' Each constant is the column read or written for the property of the same name, for example
    ''' VariableName maps to VAR_NAME, so a renamed column must be changed here.
    ''' </summary>
    Public Class FieldName
        Public Const ModuleName As String = "MODULE_NAME"
        Public Const VariableName As String = "VAR_NAME"
        Public Const Description As String = "VAR_DESC"
        Public Const Type As String = "VAR_TYPE"
        Public Const CreateDate As String = "CREATE_DATE"
        Public Const Mode As String = "VAR_MODE"
    End Class
#End Region
#Region "constructores"

#End Region

    ''' <summary>
    ''' ReadOnly(False) keeps the value editable in a grid, while Browsable(True) keeps it listed
    ''' there.
    ''' </summary>
    <DisplayName("Nombre del Modulo"), _
    System.ComponentModel.ReadOnly(False), _
    Description("Indica el nombre del modulo de minetra."), _
    DesignOnly(False), _
    Bindable(False), _
    Category("Datos"), _
    System.ComponentModel.Browsable(True)> _
    Public Property ModuleName As String

    <System.ComponentModel.ReadOnly(False), _
     System.ComponentModel.Browsable(True), _
     Category("Datos"), _
     DisplayName("Nombre de Variable"), _
     Description("Indica el nombre de la variable para minetra."), _
     DesignOnly(False), _
  Bindable(False)> _
   Public Property VariableName As String

    <System.ComponentModel.Browsable(True), _
   Category("Datos"), _
   Description("Indica la descripcion de la variable."), _
   Bindable(False), _
   System.ComponentModel.ReadOnly(False), _
   DisplayName("Descripcion"), _
   DesignOnly(False)> _
    Public Property Description As String

    <Category("Datos"), _
    System.ComponentModel.Browsable(True), _
    Bindable(False), _
    DesignOnly(False), _
    System.ComponentModel.ReadOnly(False), _
    DisplayName("Tipo de dato"), _
    Description("Indica el tipo de dato de la variable de minetra.")> _
    Public Property Type As String

    ''' <summary>
    ''' CreateDate is the one property placed in the Fecha category, so a categorized grid shows it
    ''' apart from the Datos group.
    ''' </summary>
    <DesignOnly(False), _
    Description("indica la fecha de creacion del regitro."), _
     DisplayName("Fecha de creacion"), _
      Category("Fecha"), _
       System.ComponentModel.ReadOnly(False), _
         Bindable(False), _
            System.ComponentModel.Browsable(True)> _
    Public Property CreateDate As Date

    <Category("Datos"), _
      System.ComponentModel.ReadOnly(False), _
      Bindable(False), _
         System.ComponentModel.Browsable(True), _
         DisplayName("Modalidad"), _
           Description("Indica si l a variable es de entrada o salida"), _
           DesignOnly(False)> _
Public Property Mode As String

End Class
End Namespace
