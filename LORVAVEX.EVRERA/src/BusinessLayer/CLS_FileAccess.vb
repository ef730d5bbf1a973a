Imports System.IO

Namespace BusinessLayer
''' <summary>
''' Lectura y escritura de archivos completos. Escribir reemplaza el archivo si ya existe.
''' </summary>
Public NotInheritable Class CLS_FileAccess

    Public Shared Sub WriteFile(ByVal FileName As String, ByVal Data As Byte())
        File.WriteAllBytes(FileName, Data)
    End Sub

    Public Shared Sub WriteTextFile(ByVal FileName As String, ByVal Text As String)
        File.WriteAllText(FileName, Text)
    End Sub

    Public Shared Function GetFileAsByteArray(ByVal FileName As String) As Byte()
        Return File.ReadAllBytes(FileName)
    End Function

End Class
End Namespace
