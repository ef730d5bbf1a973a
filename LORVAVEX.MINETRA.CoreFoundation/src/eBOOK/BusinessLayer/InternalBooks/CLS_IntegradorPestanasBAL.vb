Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InternalBooks

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The tabs (pestañas) of an integrator as CLS_IntegradorPestanasInfo, kept as its pages (the book
''' eIntegratorPage, CLS_IntegratorPage_DAL): IdConfiguracion names the integrator, BookId the page's
''' book, RelationFieldName and CampoPadreRelacional its field relation; RelationType is stored as its
''' number. ViewId has no column there.
''' </summary>
Public Class CLS_IntegradorPestanasBAL
    Private m_DAL As New CLS_IntegratorPage_DAL

    ''' <summary>
    ''' The tabs of the integrator IdConfiguracion, of the book BookId when it is given.
    ''' </summary>
    Public Function FindBy(ByVal Info As CLS_IntegradorPestanasInfo) As List(Of CLS_IntegradorPestanasInfo)
        Dim Books As New CLS_Book
        Dim BookName As String = If(Info.BookId > 0, Books.GetBookName(Info.BookId), Nothing)
        Return (From Page In m_DAL.GetPages(CLS_IntegradorConfigBAL.GetKey(Info.IdConfiguracion))
                Where BookName Is Nothing OrElse Page.BookName = BookName
                Let Relation = Page.FieldsRelations.FirstOrDefault()
                Select New CLS_IntegradorPestanasInfo With {.Id = Page.Id, .IdConfiguracion = Info.IdConfiguracion, .BookId = Books.GetId(Page.BookName),
                    .PageName = Page.Name, .PageDescription = Page.Description, .RelationType = CInt(Page.RelationType), .OrderIndex = Page.OrderIndex,
                    .RelationFieldName = Relation?.FieldName, .CampoPadreRelacional = Relation?.ParentFieldName}).ToList()
    End Function

    ''' <summary>
    ''' Adds the tab to its integrator; returns its Id.
    ''' </summary>
    Public Function Save(ByVal Info As CLS_IntegradorPestanasInfo) As Integer
        Dim Page As New CLS_IntegratorPage_Info With {.ConfigurationKey = CLS_IntegradorConfigBAL.GetKey(Info.IdConfiguracion), .Name = Info.PageName, .Description = Info.PageDescription,
            .RelationType = CInt(Info.RelationType), .OrderIndex = Info.OrderIndex, .BookName = New CLS_Book().GetBookName(Info.BookId)}
        Page.FieldsRelations.Add(New CLS_IntegratorPage_Info.CLS_FieldRelation_Info With {.ParentFieldName = Info.CampoPadreRelacional, .FieldName = Info.RelationFieldName})
        Info.Id = m_DAL.Insert(Page)
        Return Info.Id
    End Function
End Class
End Namespace
