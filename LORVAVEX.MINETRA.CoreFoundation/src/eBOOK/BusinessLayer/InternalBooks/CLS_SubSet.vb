Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InternalBooks

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The subsets' configurations (the internal book eSubset).
''' </summary>
Public Class CLS_SubSet
    Private m_DAL As New CLS_SubSet_DAL

    ''' <summary>
    ''' The subset of this code; Nothing when there is none.
    ''' </summary>
    Public Function GetSubSetConfiguration(ByVal Code As String) As CLS_SubsetInfo
        Return m_DAL.FindBy(New CLS_SubsetInfo With {.Code = Code}).FirstOrDefault()
    End Function

    Public Function GetSubSetConfiguration(ByVal Id As Integer) As CLS_SubsetInfo
        Return m_DAL.FindBy(New CLS_SubsetInfo With {.Id = Id}).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Adds a subset; returns its Id.
    ''' </summary>
    Public Function Save(ByVal Subset As CLS_SubsetInfo) As Integer
        Return m_DAL.Save(Subset)
    End Function
End Class
End Namespace
