' Holds one email template: name, sender, display name, subject, body, the program section it
' belongs to, whether to send through the web service, and lists of file paths and recipients.
' Component-model attributes decide how each value appears in a property grid, where the text
' fields and the send flag are shown read-only.
Imports System.ComponentModel

Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_EmailTemplateInfo

        ''' <summary>
        ''' Values start at 1, so a MailTypes variable left at its default of 0 matches no named
        ''' member.
        ''' </summary>
        Public Enum MailTypes
            Minetra = 1
            Integrador = 2
            ValidaNET = 3
            ReciboNET = 4
        End Enum

        Public Sub New()


        End Sub

        Public Property Id As Integer
        <DisplayName("Nombre")>
        <Description("Nombre")>
        <Category("Datos")>
        <Browsable(True), DesignOnly(False), [ReadOnly](True), Bindable(True)>
        Public Property Name As String = String.Empty
        <DisplayName("Remitente")>
        <Description("Remitente")>
        <Category("Datos")>
        <Browsable(True), DesignOnly(False), [ReadOnly](True), Bindable(True)>
        Public Property EmailSender As String = String.Empty
        <DisplayName("Nombre a Mostrar")>
        <Description("Nombre a Mostrar")>
        <Category("Datos")>
        <Browsable(True), DesignOnly(False), [ReadOnly](True), Bindable(True)>
        Public Property DisplayName As String = String.Empty
        <DisplayName("Asunto")>
        <Description("Asunto")>
        <Category("Datos")>
        <Browsable(True), DesignOnly(False), [ReadOnly](True), Bindable(True)>
        Public Property Subject As String = String.Empty
        ''' <summary>
        ''' Body and the two section properties are hidden from property grids, and the section ones
        ''' are also design-only.
        ''' </summary>
        <DisplayName("Cuerpo del correo")>
        <Description("Cuerpo")>
        <Category("Datos")>
        <Browsable(False), DesignOnly(False), [ReadOnly](True), Bindable(True)>
        Public Property Body As String = String.Empty
        ''' <summary>
        ''' Unlike the strings above, ProgramSec has no initializer and starts as Nothing.
        ''' </summary>
        <DisplayName("Seccion del programa")>
        <Description("Seccion del programa")>
        <Category("Datos")>
        <Browsable(False), DesignOnly(True), [ReadOnly](True), Bindable(True)>
        Public Property ProgramSec As String
        <DisplayName("Id de la seccion")>
        <Description("Id de la seccion")>
        <Category("Datos")>
        <Browsable(False), DesignOnly(True), [ReadOnly](True), Bindable(True)>
        Public Property IdSec As Integer
        <DisplayName("Enviar x WebService")>
        <Description("Indica si el correo debe usarse mediante el webservice de minetra.")>
        <Category("Datos")>
        <Browsable(True), DesignOnly(False), [ReadOnly](True), Bindable(True)>
        Public Property SendViaMinetraWebService As Boolean
        ''' <summary>
        ''' Both lists start as Nothing, so a caller must assign a list before adding paths or
        ''' recipients.
        ''' </summary>
        Public Property FilesPath As List(Of String)

        Public Property Destinatarios As List(Of String)
    End Class
End Namespace
