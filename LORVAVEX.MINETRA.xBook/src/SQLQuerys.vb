''' <summary>
''' Sentencias que las validaciones arman con String.Format.
''' </summary>
Friend NotInheritable Class SQLQuerys

    ''' <summary>
    ''' Registra el bien en los parámetros extendidos del libro contable y devuelve el Id del registro:
    ''' {0} tipo del bien, {1} libro contable (LC), {2} Id del bien.
    ''' </summary>
    Public Const SqlInsertPar_Lib_Ext As String = "INSERT INTO PAR_LIB_EXT (item_type, LC, item_id) VALUES ('{0}', {1}, '{2}'); SELECT SCOPE_IDENTITY()"

End Class
