Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Namespace BusinessLayer
''' <summary>
''' Cifrado AES-256 (CBC, PKCS7) con la llave del proyecto (My.Settings.EncryptionKey). El texto
''' cifrado es Base64 del vector de inicio seguido de los bloques cifrados.
''' </summary>
Public Class CLS_Encryption

    Private Shared Function CreateAes() As Aes
        Dim Algorithm As Aes = Aes.Create()
        Using Hash As SHA256 = SHA256.Create()
            Algorithm.Key = Hash.ComputeHash(Encoding.UTF8.GetBytes(My.Settings.EncryptionKey))
        End Using
        Return Algorithm
    End Function

    Public Shared Function Encrypt(ByVal Value As String) As String
        Using Algorithm As Aes = CreateAes()
            Algorithm.GenerateIV()
            Dim Data As Byte() = Encoding.UTF8.GetBytes(Value)
            Using Output As New MemoryStream()
                Output.Write(Algorithm.IV, 0, Algorithm.IV.Length)
                Using Crypto As New CryptoStream(Output, Algorithm.CreateEncryptor(), CryptoStreamMode.Write)
                    Crypto.Write(Data, 0, Data.Length)
                End Using
                Return Convert.ToBase64String(Output.ToArray())
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Un texto vacío da una cadena vacía. Lanza una excepción si el texto no es Base64 o no se cifró
    ''' con la llave del proyecto.
    ''' </summary>
    Public Shared Function Decrypt(ByVal Value As String) As String
        If String.IsNullOrEmpty(Value) Then Return String.Empty
        Dim Data As Byte() = Convert.FromBase64String(Value)
        Using Algorithm As Aes = CreateAes()
            Dim IV(Algorithm.IV.Length - 1) As Byte
            Array.Copy(Data, IV, IV.Length)
            Algorithm.IV = IV
            Dim Plain As Byte() = Algorithm.CreateDecryptor().TransformFinalBlock(Data, IV.Length, Data.Length - IV.Length)
            Return New UTF8Encoding(False, True).GetString(Plain)
        End Using
    End Function

    Public Shared Function AES256_Encrypt(ByVal Value As String) As String
        Return Encrypt(Value)
    End Function

    ''' <summary>
    ''' Un valor que no se descifra con la llave del proyecto da una cadena vacía.
    ''' </summary>
    Public Shared Function AES256_Decrypt(ByVal Value As String) As String
        Try
            Return Decrypt(Value)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

End Class
End Namespace
