' Builds a Value/Text lookup table for the "eTipoMovimiento" book by resolving its header table
' through CLS_MAESTRA and selecting Id and Descripcion, rethrowing any failure as a plain
' Exception.
Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBOOK.DataLayer.InternalBooks
Public Class CLS_TipoMovimientosDAL
    Public Const BookName As String = "eTipoMovimiento"
    Public Const HeaderTableName As String = "eTipoMovimiento"

    Public Function GetSimpleHelpTable() As DataTable
        Try
            ' This local shadows the HeaderTableName constant, so the query uses the resolved
            ' table name rather than the literal.
            Dim HeaderTableName As String = New CLS_MAESTRA With {
                    .ConnectionString = CONFIG.SystemConnectionString
                }.GetHeaderTableName("eTipoMovimiento")

            ' Placeholder {2} is the resolved table, which qualifies both the Id ({0}) and
            ' Descripcion ({1}) columns.
            Return SqlHelper.ExecuteDatatable(String.Format("
SELECT 
    {2}.{0} as Value,
    {2}.{1} as Text
FROM
    {2} 
", _
    "Id", _
    "Descripcion", _
    HeaderTableName), _
    CONFIG.SystemConnectionString
)

        Catch ex As Exception
            Dim ErrorMessage As String = String.Format("Ocurrió un error al obtener la tabla de ayuda.<BR/>Detalles: {0}", ex.Message)
            Console.WriteLine(ErrorMessage)
            ' Only the message is kept; callers receive a base Exception.
            Throw New Exception(ErrorMessage)
        End Try
    End Function
End Class
End Namespace
