Imports System.Text.RegularExpressions

Public Module Funciones

    ''' <summary>
    ''' Devuelve la carpeta terminada en separador, para que se le pueda unir un nombre de archivo.
    ''' </summary>
    Public Function mod_path_(ByVal Path As String) As String
        If Not Path.EndsWith("\") AndAlso Not Path.EndsWith(IO.Path.DirectorySeparatorChar) Then Path &= IO.Path.DirectorySeparatorChar
        Return Path
    End Function

    Public Function IsBase64String(ByVal Value As String) As Boolean
        If String.IsNullOrWhiteSpace(Value) Then Return False
        Try
            Convert.FromBase64String(Value.Trim())
            Return True
        Catch ex As FormatException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Deja solo letras, dígitos y guiones bajos.
    ''' </summary>
    Public Function RemoveSpecialCharacters(ByVal Value As String) As String
        Return Regex.Replace(Value, "[^\w]", String.Empty)
    End Function

    ''' <summary>
    ''' Codifica el texto con la llave del proyecto (CLS_Encryption).
    ''' </summary>
    Public Function Codifica_(ByVal Value As String) As String
        Return BusinessLayer.CLS_Encryption.Encrypt(Value)
    End Function

    ''' <summary>
    ''' Dobla las comillas simples, para poner el texto dentro de '...' en una sentencia SQL.
    ''' </summary>
    Public Function sqlEscape(ByVal Value As String) As String
        Return If(Value, "").Replace("'", "''")
    End Function

End Module
