' Holds one record of integer identifiers stored under the book name "iFrontGeneralConfig". Each
' property has a matching string constant that names its field, so callers can map columns without
' repeating literal strings.
Namespace Front.EntityObjects
Public Class CLS_GeneralConfigInfo

    Public Const BookName As String = "iFrontGeneralConfig"

    ''' <summary>
    ''' The Id property's field is "num_doc", not "Id", so mapping by property name would miss it;
    ''' every other Field_ constant matches its property name exactly.
    ''' </summary>
    Public Const Field_Id = "num_doc"
    Public Const Field_Tab_EstBookId = "Tab_EstBookId"
    Public Const Field_Tabcia73BookId = "Tabcia73BookId"
    Public Const Field_Db_DatosBookId = "Db_DatosBookId"
    Public Const Field_Db_CapctBookId = "Db_CapctBookId"
    Public Const Field_Tab_tcBookId = "Tab_tcBookId"
    Public Const Field_Tab_htBookId = "Tab_htBookId"
    Public Const Field_TabConfBookId = "TabConfBookId"
    Public Const Field_FR240010BookId = "FR240010BookId"

    Public Property Id As Integer
    Public Property Tab_EstBookId As Integer
    Public Property Tabcia73BookId As Integer
    Public Property Db_DatosBookId As Integer
    Public Property Db_CapctBookId As Integer
    Public Property Tab_tcBookId As Integer
    Public Property Tab_htBookId As Integer
    Public Property TabConfBookId As Integer
    Public Property FR240010BookId As Integer
End Class
End Namespace
