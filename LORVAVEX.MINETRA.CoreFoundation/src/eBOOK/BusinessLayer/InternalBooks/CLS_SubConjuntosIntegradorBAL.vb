Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InternalBooks

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The subsets of an integrator (the book eIntegratorSubset, CLS_IntegratorSubset_DAL), which names
''' the integrator and the subset by their keys.
''' </summary>
Public Class CLS_SubConjuntosIntegradorBAL

    ''' <summary>
    ''' Adds the subset SubconjuntoId to the integrator IntegradorId; returns its Id.
    ''' </summary>
    Public Function Save(ByVal Info As CLS_SubConjuntosIntegradorInfo) As Integer
        Dim Subset As CLS_SubsetInfo = New CLS_SubSet().GetSubSetConfiguration(Info.SubconjuntoId)
        If Subset Is Nothing Then Throw New Exception(String.Format("No existe el subconjunto {0}.", Info.SubconjuntoId))
        Info.Id = New CLS_IntegratorSubset_DAL().Insert(New CLS_IntegratorSubset_Info With {.ConfigurationKey = CLS_IntegradorConfigBAL.GetKey(Info.IntegradorId),
                                                            .SubsetKey = Subset.Code, .SubsetName = Info.SubconjuntoName})
        Return Info.Id
    End Function
End Class
End Namespace
