Namespace eBook.BusinessLayer.DefaultBooks
''' <summary>
''' A book that the system itself defines (its name is Book_Name). CLS_Book finds every direct
''' subclass by reflection when it creates a book of that name, and calls CreateHelpTables.
''' </summary>
Public MustInherit Class CLS_BaseDefaultBook

#Region "Propiedades"
    Public Property ConnectionString As String

    Public MustOverride ReadOnly Property Book_Name As String

    ''' <summary>
    ''' The registered book of Book_Name; before it is registered, a new book that only has the name.
    ''' </summary>
    Public ReadOnly Property Book As EntityObjects.CLS_BookInfo
        Get
            Return If(New eBOOK.DataLayer.CLS_Conf_Bloq(ConnectionString).GetBook(Book_Name), New EntityObjects.CLS_BookInfo With {.Name = Book_Name})
        End Get
    End Property
#End Region

#Region "Métodos"
    ''' <summary>
    ''' Sets up the helps that the book's fields use.
    ''' </summary>
    Public MustOverride Sub VerifyHelpinFields()

    Public Sub CreateHelpTables()
        VerifyHelpinFields()
    End Sub
#End Region

End Class
End Namespace
