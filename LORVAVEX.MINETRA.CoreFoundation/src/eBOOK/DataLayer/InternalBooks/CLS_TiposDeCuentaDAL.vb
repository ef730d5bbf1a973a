Imports LORVAVEX.EVRERA.GLOBAL
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer
Imports LORVAVEX.EVRERA.DataAccess

Namespace eBOOK.DataLayer.InternalBooks
''' <summary>
''' Clase que contiene las acciones de datos de la tabla Tipos de Cuenta
''' </summary>
Public Class CLS_TiposDeCuentaDAL

    Public Const BookName As String = "TiposDeCuenta"

    ''' <summary>
    ''' Obtiene un data table con los datos que se emplea como ayuda simple
    ''' </summary>
    ''' <returns>DataTable</returns>
    ''' <remarks></remarks>
    Public Function GetSimpleHelpTable() As DataTable
        Try
            ' The physical table name is looked up for the "TiposDeCuenta" book on every call
            ' rather than held in a constant.
            Dim HeaderTableName As String _
                = New CLS_MAESTRA() With {
            .ConnectionString = CONFIG.SystemConnectionString
        }.GetHeaderTableName("TiposDeCuenta")

            ' Text joins description and acronym with one space. For example, "Caja" and "CJ" give
            ' "Caja CJ". The space is always added, even when one part is missing, because
            ' coalesce replaces a null part before joining.
            Return SqlHelper.ExecuteDatatable(String.Format("SELECT {0} as Value, coalesce({1},'') + ' ' + coalesce({2},'') as Text FROM {3}", "Id", "Descripcion", "Siglas", HeaderTableName), CONFIG.SystemConnectionString)

        Catch ex As Exception
            Dim ErrorMessage As String = String.Format("Ocurrió un error al obtener la tabla de ayuda.<BR/>Detalles: {0}", ex.Message)
            Console.WriteLine(ErrorMessage)
            Throw New Exception(ErrorMessage)
        End Try
    End Function

End Class
End Namespace
