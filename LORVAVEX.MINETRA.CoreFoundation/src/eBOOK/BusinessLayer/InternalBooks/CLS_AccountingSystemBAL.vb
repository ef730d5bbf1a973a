Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports Campos = LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_AccountingSystemInfo.CLS_DataBaseFields

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' Los sistemas contables: una fila por sistema en la tabla principal del libro AccountingSystem,
''' columnas como CLS_AccountingSystemInfo.CLS_DataBaseFields (Num_Doc es el Id).
''' </summary>
Public Class CLS_AccountingSystemBAL
    Inherits CLS_BaseDataObject

    ''' <summary>
    ''' GetHeaderTableName resolves this constant to the book's main table on every call, so
    ''' renaming it points all reads at another book.
    ''' </summary>
    Public Const BookName As String = "AccountingSystem"

    ''' <summary>
    ''' El sistema contable de este Id; Nothing cuando el libro no está registrado o no lo tiene.
    ''' </summary>
    Public Function GetEntityObjects(ByVal Id As Integer) As CLS_AccountingSystemInfo
        Dim Tabla As String = New eBOOK.DataLayer.CLS_MAESTRA() With {.ConnectionString = ConnectionString}.GetHeaderTableName(BookName)
        ' An empty table name stops the method before any SQL is built, so no query ever runs
        ' against "[]".
        If Tabla = String.Empty Then Return Nothing
        ' The table name cannot be a parameter, so it is bracketed and spliced into the text. Only
        ' the Id value goes in as @Id.
        Dim Filas As DataTable = ExecuteDatatable(String.Format("SELECT * FROM [{0}] WHERE {1} = @Id", Tabla, Campos.Id), {"@Id"}, {Id})
        ' No matching row gives Nothing rather than an object with default values.
        If Filas.Rows.Count = 0 Then Return Nothing
        ' Only the first row is read. If several rows share the Id, the others are ignored.
        Dim Fila As DataRow = Filas.Rows(0)
        ' Una columna que falta o es nula deja el valor por omisión de la propiedad.
        Dim Valor = Function(Columna As String) As Object
                        ' Contains is checked before Fila(Columna) is read, so a table without
                        ' that column gives Nothing instead of throwing. DBNull also becomes
                        ' Nothing.
                        Return If(Filas.Columns.Contains(Columna) AndAlso Not IsDBNull(Fila(Columna)), Fila(Columna), Nothing)
                    End Function
        ' Each property is filled from the column of the same name, except
        ' BookRelacionCuentaDepto, which reads IdBookRelacionCuentaDepto. Keep that pairing if
        ' either name changes.
        Return New CLS_AccountingSystemInfo With {
            .Id = Valor(Campos.Id), .Clave = Valor(Campos.Clave), .Nombre = Valor(Campos.Nombre), .Descripcion = Valor(Campos.Descripcion),
            .IdBalanzaComprobacion = Valor(Campos.IdBalanzaComprobacion), .IdBalanzaComprobacionAnual = Valor(Campos.IdBalanzaComprobacionAnual),
            .IdCatalogoCuentas = Valor(Campos.IdCatalogoCuentas), .IdCatalogoDeptos = Valor(Campos.IdCatalogoDeptos),
            .IdBookPolizas = Valor(Campos.IdBookPolizas), .IdBookSaldos = Valor(Campos.IdBookSaldos),
            .IdBookPresupuestos = Valor(Campos.IdBookPresupuestos), .IdCapturaContable = Valor(Campos.IdCapturaContable),
            .IdPolizasPorFecha = Valor(Campos.IdPolizasPorFecha), .IdPolizasXFechaResumen = Valor(Campos.IdPolizasXFechaResumen),
            .IdAuxMensual = Valor(Campos.IdAuxMensual), .IdAuxAnual = Valor(Campos.IdAuxAnual),
            .EsEmpresaConsolidadora = Valor(Campos.EsEmpresaConsolidadora), .lBloquearEditarPolizas = Valor(Campos.lBloquearEditarPolizas),
            .BookRelacionCuentaDepto = Valor(Campos.IdBookRelacionCuentaDepto),
            .IdAuxiliarMensualDepto = Valor(Campos.IdAuxiliarMensualDepto), .IdAuxiliarMensualDeptoNivel = Valor(Campos.IdAuxiliarMensualDeptoNivel),
            .IdAuxiliarAnualDepto = Valor(Campos.IdAuxiliarAnualDepto), .IdAuxiliarAnualDeptoNivel = Valor(Campos.IdAuxiliarAnualDeptoNivel),
            .IdPolizasXFechaResumenDepto = Valor(Campos.IdPolizasXFechaResumenDepto), .IdEstadoResultados = Valor(Campos.IdEstadoResultados),
            .IdEstadoResultadosxDepto = Valor(Campos.IdEstadoResultadosxDepto), .IdBalanceGeneral = Valor(Campos.IdBalanceGeneral)}
    End Function

End Class
End Namespace
