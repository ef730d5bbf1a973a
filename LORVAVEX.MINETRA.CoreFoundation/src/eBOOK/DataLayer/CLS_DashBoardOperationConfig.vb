' Holds one configuration record as settable properties with no logic of its own, so callers fill
' and read it directly.
Namespace eBOOK.DataLayer
Public Class CLS_DashBoardOperationConfig
    Public Property Id As Integer
    ''' <summary>
    ''' Each String property starts as an empty string, so reading it before it is assigned gives an
    ''' empty string rather than Nothing.
    ''' </summary>
    Public Property Encabezado As String = String.Empty
    Public Property CNivelD As String = String.Empty
    Public Property Departamento As String = String.Empty
    Public Property Oper1 As String = String.Empty
    Public Property Oper2 As String = String.Empty
    Public Property Oper3 As String = String.Empty
    ''' <summary>
    ''' If never set, this Boolean stays False and the Integer properties stay zero.
    ''' </summary>
    Public Property Print_Row As Boolean
    Public Property C100 As String = String.Empty
    Public Property D100 As String = String.Empty
    Public Property nVar As Integer
    Public Property Renglon As Integer
    Public Property Anexo As String = String.Empty
    Public Property CampoCrystal1 As String = String.Empty
    Public Property CampoCrystal2 As String = String.Empty
    Public Property CampoCrystal3 As String = String.Empty
    Public Property CuentaContable As String = String.Empty
End Class
End Namespace
