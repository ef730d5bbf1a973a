Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InternalBooks

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The integrator configurations as CLS_IntegradorConfigInfo, kept in the book eIntegratorConfig
''' (CLS_IntegratorConfig_DAL): Clave is its key, Nombre, Descripcion, UsarAgenda, ShowEmailButton and
''' AutoSummaryTypeNum its name, description and flags, BookId the book it names. ViewId, ScheduleId
''' and the Sys/No permissions have no column there.
''' </summary>
Public Class CLS_IntegradorConfigBAL
    Private m_DAL As New CLS_IntegratorConfig_DAL

    ''' <summary>
    ''' The configuration of this key; Nothing when there is none.
    ''' </summary>
    Public Function GetEntityObject(ByVal Clave As String) As CLS_IntegradorConfigInfo
        Dim Config As CLS_IntegratorConfig_Info = m_DAL.GetIntegratorConfig(Clave)
        If Config Is Nothing Then Return Nothing
        Return New CLS_IntegradorConfigInfo With {.Id = Config.Id, .Clave = Config.Key, .Nombre = Config.Name, .Descripcion = Config.Description, .UsarAgenda = Config.UseSchedule,
            .ShowEmailButton = Config.ShowEmailButton, .AutoSummaryTypeNum = Config.SummaryTypeNum, .BookId = If(String.IsNullOrEmpty(Config.BookName), 0, New CLS_Book().GetId(Config.BookName))}
    End Function

    ''' <summary>
    ''' Adds the configuration; returns its Id.
    ''' </summary>
    Public Function Save(ByVal Info As CLS_IntegradorConfigInfo) As Integer
        Dim Config As New CLS_IntegratorConfig_Info
        With Config
            .Key = Info.Clave : .Name = Info.Nombre : .Description = Info.Descripcion : .UseSchedule = Info.UsarAgenda
            .ShowEmailButton = Info.ShowEmailButton : .SummaryTypeNum = Info.AutoSummaryTypeNum
            .BookName = If(Info.BookId > 0, New CLS_Book().GetBookName(Info.BookId), Nothing)
        End With
        Return m_DAL.Insert(Config)
    End Function

    ''' <summary>
    ''' The key of the configuration of this Id.
    ''' </summary>
    Friend Shared Function GetKey(ByVal Id As Integer) As String
        Dim Config As CLS_IntegratorConfig_Info = New CLS_IntegratorConfig_DAL().GetIntegratorConfig(Id)
        If Config Is Nothing Then Throw New Exception(String.Format("No existe la configuración del integrador {0}.", Id))
        Return Config.Key
    End Function
End Class
End Namespace
