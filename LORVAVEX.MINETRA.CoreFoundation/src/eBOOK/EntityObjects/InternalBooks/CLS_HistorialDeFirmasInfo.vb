' Holds one signature-history record as plain auto-properties, with a nested FieldName class
' giving the field name for each property. Nothing links the constants to the properties, so a
' renamed property needs its constant changed by hand.
Imports System
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_HistorialDeFirmasInfo
    Public Class FieldName
        ''' <summary>
        ''' Id pairs with NUM_DOC, in a different case from the num_doc used by the other entity
        ''' classes.
        ''' </summary>
        Public Const Id As String = "NUM_DOC"
        Public Const FechaVisto As String = "FechaVisto"
        Public Const Iniciales As String = "Iniciales"
        Public Const GrupoFirmante As String = "GrupoFirmante"
        Public Const docId As String = "IdDocumento"
        Public Const Ciclo As String = "IdCiclo"
        Public Const FirmaEncriptada As String = "FirmaEncriptada"
        Public Const Cancelada As String = "Cancelada"
        Public Const FechaCancelacion As String = "FechaCancelacion"
        Public Const GrupoOrden As String = "GrupoOrden"
        Public Const DocumentoBookId As String = "DocumentoBookId"
        Public Const OrdenPaso As String = "OrdenPaso"
        Public Const Devuelto As String = "Devuelto"
    End Class

    Public Property Id As Integer
    Public Property FechaVisto As Date
    Public Property Iniciales As String
    Public Property GrupoFirmante As Integer
    Public Property DocId As Integer
    Public Property Ciclo As Integer
    Public Property FirmaEncriptada As String
    Public Property Cancelada As Integer
    ''' <summary>
    ''' Date is a value type, so an unset FechaCancelacion holds Date.MinValue rather than Nothing.
    ''' </summary>
    Public Property FechaCancelacion As Date
    Public Property GrupoOrden As Integer
    Public Property DocumentoBookId As Integer
    Public Property OrdenPaso As Integer
    Public Property Devuelto As Boolean
End Class
End Namespace
