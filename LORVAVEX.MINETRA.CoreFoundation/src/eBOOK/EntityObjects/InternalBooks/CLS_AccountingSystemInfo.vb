' Groups, for one accounting system, its key, name and description with the ids of related books
' and reports and two text flags. The nested CLS_DataBaseFields class gives the stored field name
' for each property. Most match the property name exactly; the ones that differ are Id,
' BookRelacionCuentaDepto, IdPolizasXFechaResumenDepto and lBloquearEditarPolizas, each noted at
' its constant. Callers map values through these constants, so renaming a property does not change
' where it is stored unless its constant changes too.
Namespace eBook.EntityObjects.InternalBooks

    Public Class CLS_AccountingSystemInfo
        Public Property Id() As Integer
        Public Property Clave() As String
        Public Property Nombre() As String
        Public Property Descripcion() As String

        Public Property IdBalanzaComprobacion() As Integer
        Public Property IdBalanzaComprobacionAnual() As Integer
        Public Property IdCatalogoCuentas() As Integer
        Public Property IdCatalogoDeptos() As Integer
        Public Property IdBookPolizas() As Integer
        Public Property IdBookSaldos() As Integer
        Public Property IdBookPresupuestos() As Integer
        Public Property IdCapturaContable() As Integer
        Public Property IdPolizasPorFecha() As Integer
        Public Property IdPolizasXFechaResumen() As Integer
        Public Property IdAuxMensual() As Integer
        Public Property IdAuxAnual() As Integer
        ''' <summary>
        ''' Both flags are typed String rather than Boolean, so their values are held as text.
        ''' </summary>
        Public Property EsEmpresaConsolidadora() As String
        ''' <summary>
        ''' Stored under a different name, lEditarPolizas; see its constant.
        ''' </summary>
        Public Property lBloquearEditarPolizas() As String

        ''' <summary>
        ''' This property has no Id prefix, but its constant is named IdBookRelacionCuentaDepto.
        ''' </summary>
        Public Property BookRelacionCuentaDepto() As Integer
        ''' <summary>
        ''' From here down the ids are typed String, unlike the Integer ids above, so values are
        ''' held as text.
        ''' </summary>
        Public Property IdAuxiliarMensualDepto() As String
        Public Property IdAuxiliarMensualDeptoNivel() As String
        Public Property IdAuxiliarAnualDepto() As String
        Public Property IdAuxiliarAnualDeptoNivel() As String
        Public Property IdPolizasXFechaResumenDepto() As String
        Public Property IdEstadoResultados() As String
        Public Property IdEstadoResultadosxDepto() As String
        Public Property IdBalanceGeneral() As String

        Public Class CLS_DataBaseFields
            ''' <summary>
            ''' Id is stored as Num_Doc, not under its own name.
            ''' </summary>
            Public Const Id As String = "Num_Doc"
            Public Const Clave As String = "Clave"
            Public Const Nombre As String = "Nombre"
            Public Const Descripcion As String = "Descripcion"

            Public Const IdBalanzaComprobacion As String = "IdBalanzaComprobacion"
            Public Const IdBalanzaComprobacionAnual As String = "IdBalanzaComprobacionAnual"
            Public Const IdCatalogoCuentas As String = "IdCatalogoCuentas"
            Public Const IdCatalogoDeptos As String = "IdCatalogoDeptos"
            Public Const IdBookPolizas As String = "IdBookPolizas"
            Public Const IdBookSaldos As String = "IdBookSaldos"
            Public Const IdBookPresupuestos As String = "IdBookPresupuestos"
            Public Const IdCapturaContable As String = "IdCapturaContable"
            Public Const IdPolizasPorFecha As String = "IdPolizasPorFecha"
            Public Const IdPolizasXFechaResumen As String = "IdPolizasXFechaResumen"
            Public Const IdAuxMensual As String = "IdAuxMensual"
            Public Const IdAuxAnual As String = "IdAuxAnual"
            ''' <summary>
            ''' The stored name BookRelCuentaDepto matches neither this constant's name nor the
            ''' property BookRelacionCuentaDepto; keep this exact spelling when mapping.
            ''' </summary>
            Public Const IdBookRelacionCuentaDepto As String = "BookRelCuentaDepto"
            Public Const IdAuxiliarMensualDepto As String = "IdAuxiliarMensualDepto"
            Public Const IdAuxiliarMensualDeptoNivel As String = "IdAuxiliarMensualDeptoNivel"
            Public Const IdAuxiliarAnualDepto As String = "IdAuxiliarAnualDepto"
            Public Const IdAuxiliarAnualDeptoNivel As String = "IdAuxiliarAnualDeptoNivel"
            ''' <summary>
            ''' The stored spelling uses a lowercase x, unlike the property
            ''' IdPolizasXFechaResumenDepto.
            ''' </summary>
            Public Const IdPolizasXFechaResumenDepto As String = "IdPolizasxFechaResumenDepto"
            Public Const IdEstadoResultados As String = "IdEstadoResultados"
            Public Const IdEstadoResultadosxDepto As String = "IdEstadoResultadosxDepto"
            Public Const IdBalanceGeneral As String = "IdBalanceGeneral"

            Public Const EsEmpresaConsolidadora As String = "EsEmpresaConsolidadora"
            ''' <summary>
            ''' The constant keeps the property's name, but the stored field is lEditarPolizas.
            ''' </summary>
            Public Const lBloquearEditarPolizas As String = "lEditarPolizas"
        End Class

    End Class

End Namespace
