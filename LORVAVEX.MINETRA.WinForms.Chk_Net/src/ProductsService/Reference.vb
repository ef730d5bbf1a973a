Option Strict Off
Option Explicit On

Namespace ProductsService

    ''' <summary>
    ''' One file of a module as the products service describes it: its name and its version.
    ''' CLS_ProductsDLL.AddFiles records one register row per file.
    ''' </summary>
    <System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Class CLS_ArchivoInfo
        Public Property Nombre As String
        Public Property Version As String
    End Class

End Namespace
