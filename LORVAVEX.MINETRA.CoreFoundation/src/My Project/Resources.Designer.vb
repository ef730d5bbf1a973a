'------------------------------------------------------------------------------
' Recursos del proyecto. Logo es una imagen en blanco que ocupa el lugar del logotipo que falta
' (My Project/Logo.png, recurso incrustado). Ltr_YesPhrase y Ltr_NoPhrase son los valores de las
' banderas sí/no de los campos de plantilla (y dos de sus tipos); FLD_* son nombres de columnas: el
' número de documento de un libro y las columnas de DbDataReader.GetSchemaTable.
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My.Resources

    Friend Module Resources

        Friend ReadOnly Property Logo() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("Logo.png"))
            End Get
        End Property

        Friend Const Ltr_YesPhrase As String = "1"
        Friend Const Ltr_NoPhrase As String = "0"
        Friend Const Msg_NotValidDate As String = "La fecha no es válida."
        Friend Const Msg_TemplateNotDefined As String = "No se ha indicado la plantilla del campo."
        Friend Const FLD_Doc_Num As String = "NUM_DOC"
        Friend Const FLD_Column_Name As String = "ColumnName"
        Friend Const FLD_Column_Data_Type As String = "DataType"
        Friend Const FLD_Column_Length As String = "ColumnSize"
    End Module
End Namespace
