Namespace eBook.BusinessLayer.DefaultBooks
''' <summary>
''' The book of the end users (the contacts of a directory): one header text field per column of
''' CLS_ContactUserInfo but its key.
''' </summary>
Public Class EndUser

    Public Const TemplateVersion As String = "1.0.0.0"

    ''' <summary>
    ''' The structure from which CLS_Book.VerifyBookStruct creates, or checks, the book of this name.
    ''' </summary>
    Public Function GetEndUserBookStructure(ByVal BookName As String) As CLS_BookStructure
        Dim Book As New EntityObjects.CLS_BookInfo With {.Name = BookName, .Description = "Directorio de contactos", .Status = EntityObjects.CLS_BookInfo.eStatus.Active}
        Dim Template As New CLS_Template With {.Description = BookName, .Version = TemplateVersion, .Fields = EndUserFieldCollection()}
        Return New CLS_BookStructure(String.Empty, Book, BookName, Template)
    End Function

    Public Shared Function EndUserFieldCollection() As CLS_Template_Field_Collection
        Return TextFieldCollection(GetType(EntityObjects.DefaultBooks.CLS_ContactUserInfo.FieldName))
    End Function

    ''' <summary>
    ''' One header text field per column constant of FieldNames but Id.
    ''' </summary>
    Friend Shared Function TextFieldCollection(ByVal FieldNames As Type) As CLS_Template_Field_Collection
        Dim Fields As New CLS_Template_Field_Collection
        Dim Index As Integer = 0
        For Each Column As Reflection.FieldInfo In FieldNames.GetFields().Where(Function(f) f.Name <> "Id")
            Fields.Add(New CLS_Template_Fields With {.FieldName = CStr(Column.GetValue(Nothing)), .Description = Column.Name, .FieldType = CLS_Template_Fields.eFieldTypes.Texto.ToString,
                       .Length = 100, .SectionType = "E"c, .Coord_X = 5, .Coord_Y = 5 + 20 * Index, .TabIndex = 5 * Index})
            Index += 1
        Next
        Return Fields
    End Function

End Class
End Namespace
