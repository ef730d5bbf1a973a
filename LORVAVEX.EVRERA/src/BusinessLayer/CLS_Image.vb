Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO

Namespace BusinessLayer
''' <summary>
''' Conversión de imágenes.
''' </summary>
Public NotInheritable Class CLS_Image

    ''' <summary>
    ''' Los bytes de la imagen guardada en el formato dado.
    ''' </summary>
    Public Shared Function ConvertImageToByteArray(ByVal Image As Image, ByVal Format As ImageFormat) As Byte()
        Using Stream As New MemoryStream()
            Image.Save(Stream, Format)
            Return Stream.ToArray()
        End Using
    End Function

End Class
End Namespace
