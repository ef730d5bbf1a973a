Imports System.Text.RegularExpressions

Namespace BusinessLayer

  ''' <summary>
  ''' Formatos del Registro Federal de Contribuyentes (RFC) de México: siglas (3 letras una persona
  ''' moral, 4 una persona física), fecha AAMMDD y homoclave de 3 caracteres.
  ''' </summary>
  Public Class CLS_RegEx

    Private Const Fecha As String = "\d{2}(0[1-9]|1[0-2])(0[1-9]|[12]\d|3[01])"
    Private Const Homoclave As String = "[A-Z0-9]{3}"

    ''' <summary>
    ''' RFC de persona moral (12 caracteres) o de persona física (13).
    ''' </summary>
    Public Shared Function IsRFCValid(ByVal RFC As String) As Boolean
      Return Valida(RFC, "^[A-ZÑ&]{3,4}" & Fecha & Homoclave & "$")
    End Function

    ''' <summary>
    ''' RFC de persona física: 4 letras, fecha y homoclave (13 caracteres).
    ''' </summary>
    Public Shared Function IsRFCValidPersonaFisica(ByVal RFC As String) As Boolean
      Return Valida(RFC, "^[A-ZÑ&]{4}" & Fecha & Homoclave & "$")
    End Function

    ''' <summary>
    ''' RFC de persona física escrito con guiones: AAAA-AAMMDD-XXX.
    ''' </summary>
    Public Shared Function IsRFCValidPersonaFisica_Guion(ByVal RFC As String) As Boolean
      Return Valida(RFC, "^[A-ZÑ&]{4}-" & Fecha & "-" & Homoclave & "$")
    End Function

    Private Shared Function Valida(ByVal RFC As String, ByVal Patron As String) As Boolean
      Return RFC IsNot Nothing AndAlso Regex.IsMatch(RFC.ToUpper(), Patron)
    End Function

  End Class

End Namespace
