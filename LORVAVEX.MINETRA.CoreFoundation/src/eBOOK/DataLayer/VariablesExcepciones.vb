Namespace eBOOK.DataLayer
''' <summary>
''' Error messages of the internal books' data layers; {0} is the book's name or the error caught.
''' </summary>
Public NotInheritable Class VariablesExcepciones

    ''' <summary>
    ''' Used by the integrator page, integrator subset and subset data layers when CLS_MAESTRA gives
    ''' no header table name. For the book "eSubset" it reads "El libro [eSubset] no tiene tabla de
    ''' encabezado."
    ''' </summary>
    Public Const NotHeaderInBook As String = "El libro [{0}] no tiene tabla de encabezado."
    Public Const NullOrEmptyHeaderTable As String = "El libro [{0}] no esta definido correctamente."
    ''' <summary>
    ''' The only message here with no placeholder, so it is used as it stands rather than through
    ''' String.Format.
    ''' </summary>
    Public Const NullOrEmptyEntityObjectToDB As String = "Un objeto válido es requerido."
    Public Const CatchExceptionById As String = "Error al recuperar el registro: {0}"
    Public Const GetIdCatchException As String = "Error al recuperar el Id por la clave: {0}"
    Public Const FillEntityObjectFromDataRowNotBuild As String = "No se pudo construir el objeto a partir del registro: {0}"
    Public Const GetFieldsValuesNotBuild As String = "No se pudo construir la lista de campos del objeto: {0}"
    ''' <summary>
    ''' The insert, update and delete messages open with an English prefix while the others are in
    ''' Spanish; {0} carries the error caught.
    ''' </summary>
    Public Const DataAccessEntityObjectInsertCatchException As String = "Insert Error: {0}"
    Public Const DataAccessEntityObjectUpdateCatchException As String = "Update Error: {0}"
    Public Const DataAccessEntityObjectDeleteCatchException As String = "Delete Error: {0}"
    Public Const GetSimpleReportCatchException As String = "Error al obtener el reporte simple: {0}"
    Public Const SaveBindingProcessButtonsCatchException As String = "Error al guardar los procesos de los botones: {0}"

End Class
End Namespace
