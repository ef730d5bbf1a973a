Imports System.Math


Namespace BusinessLayer

  Public Class CLS_Banco


    ''' <summary>
    ''' Determina si el digito verificador de una cuenta de clabe es el correcto.
    ''' </summary>
    ''' <param name="CuentaClabe">Cuenta de clabe a validar.</param>
    ''' <returns>
    ''' True: El digito verificador es correcto.
    ''' False: El digito verificador no es correcto.
    ''' </returns>
    Public Function EsDigitoVerificadorClabeCorrecto(ByVal CuentaClabe() As Char) As Boolean

      ' Exactly 18 characters are required. A null array reports an empty account in the message.
      If CuentaClabe Is Nothing OrElse CuentaClabe.Length <> 18 Then
        Throw New ArgumentException(String.Format("La cuenta {0} no es valida.", If(CuentaClabe Is Nothing, "", New String(CuentaClabe))))
      End If

      ' The 18th character is compared with the digit computed from the first 17.
      Return Val(CuentaClabe(17)) = DigitoVerificadorClabeRGSP(CuentaClabe)

    End Function

    ''' <summary>
    ''' Obtiene el digito verificador de una clabe que se encuentre en sistemas de registro Antiguo o Nuevo.
    ''' </summary>
    ''' <param name="CuentaClabe">La clabe de la cual se calculara el digito verificador</param>
    ''' <returns>Digito verificador de la cuenta clabe.</returns>
    Public Function DigitoVerificadorClabeRGSP(ByVal CuentaClabe() As Char) As Integer

      If CuentaClabe Is Nothing OrElse CuentaClabe.Length <> 18 Then
        Throw New ArgumentException(String.Format("La cuenta {0} no es valida.", If(CuentaClabe Is Nothing, "", New String(CuentaClabe))))
      End If

      Dim Celda() As Char = "37137137137137137".ToCharArray
      Dim Resultado(17) As Char

      Dim Cont As Integer

      For Cont = 0 To 16
        Dim operador As Integer = Val(CuentaClabe(Cont)) * Val(Celda(Cont))
        ' Only the last digit of each product counts, e.g. 7 * 7 = 49 keeps 9.
        Resultado(Cont) = Right(operador.ToString, 1)
      Next


      Dim Suma As Integer

      For Cont = 0 To 16
        Suma = Suma + Val(Resultado(Cont))
      Next

      Return (10 - Suma Mod 10) Mod 10

    End Function
    ''' <summary>
    ''' Esconde los dígitos de una tarjeta de crédito
    ''' </summary>
    ''' <returns>Los últimos cuatro dígitos de la tarjeta. Los otros dígitos son reemplazados por "*"</returns>
    Public Function HideCreditCardDigits(ByVal CreditCardNumber As String) As String
      ' Null, empty, or shorter-than-4 input is returned unchanged.
      Dim ChangedString As String
      ChangedString = CreditCardNumber
      If Not String.IsNullOrEmpty(CreditCardNumber) Then
        If CreditCardNumber.Length >= 4 Then
          ' "1234567812345678" becomes "************5678". A 4-character input stays as is.
          ChangedString = CreditCardNumber.Substring(CreditCardNumber.Length - 4).PadLeft(CreditCardNumber.Length, "*")
        End If
      End If
      Return ChangedString
    End Function
  End Class

End Namespace
