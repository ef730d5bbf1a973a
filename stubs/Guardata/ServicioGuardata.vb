' Stand-in for the Guardata backup service (WCF, basicHttpBinding, contract IService, namespace
' http://tempuri.org/) that Chk_Net's GuardataService.ServiceClient calls. It is a small HTTP
' listener on 127.0.0.1 that reads each SOAP 1.1 request and answers as the client's
' DataContractSerializer reads it. Users (contacts) are kept in memory while it runs:
'   SaveContact(ContactInfo)          stores a new contact (Id 0) under the next Id, or replaces
'                                     the one with its Id; answers the Id
'   GetUser(User), GetUserById(UserId) the contact with that user name or Id, or nil
'   ActivateUser(UserId)              marks the contact activated and answers it
'   ContactEmailExists(Email), ContactUserNameExists(UserName)
'   GetGuardataConnectionInfo()       server, login and password from its own settings
'   RegisterGuardataPurchase(...)     False: no purchase is ever paid here
' Start: mono Guardata.exe   (port and connection info from Guardata.exe.config)
Imports System.Configuration
Imports System.Threading
Imports System.Xml

Public Class ServicioGuardata
    Inherits ServicioSoap
    Private Const NS As String = "http://tempuri.org/"
    Private Const DC As String = "http://schemas.datacontract.org/2004/07/GuardataWcfService.EntityObjects"
    Private Const XSI As String = "http://www.w3.org/2001/XMLSchema-instance"
    Private Shared ReadOnly Campos As String() = {"Email", "Id", "IsActivated", "Name", "Password", "UserName"}
    Private ReadOnly contactos As New List(Of Dictionary(Of String, String))()

    Public Sub New(ByVal port As Integer)
        MyBase.New(port, NS)
    End Sub

    ''' <summary>A contact or the connection info as its fields, Nothing as nil, else as text.</summary>
    Protected Overrides Sub EscribeResultado(ByVal w As XmlWriter, ByVal result As Object)
        If TypeOf result Is Dictionary(Of String, String) Then
            w.WriteAttributeString("xmlns", "a", Nothing, DC)
            For Each campo In CType(result, Dictionary(Of String, String))
                w.WriteElementString(campo.Key, DC, campo.Value)
            Next
        ElseIf result Is Nothing Then
            w.WriteAttributeString("nil", XSI, "true")
        Else
            MyBase.EscribeResultado(w, result)
        End If
    End Sub

    Protected Overrides Function Ejecuta(ByVal op As XmlElement) As Object
        Dim p = Function(name As String) If(op(name, NS) Is Nothing, Nothing, op(name, NS).InnerText)
        Dim busca = Function(campo As String, valor As String) contactos.Find(Function(c) String.Equals(c(campo), valor, StringComparison.OrdinalIgnoreCase))
        Select Case op.LocalName
            Case "SaveContact"
                Dim contacto = Campos.ToDictionary(Function(c) c, Function(c) If(op("ContactInfo", NS)(c, DC)?.InnerText, ""))
                Dim anterior = If(CInt(contacto("Id")) = 0, Nothing, busca("Id", contacto("Id")))
                If anterior Is Nothing Then
                    contacto("Id") = CStr(contactos.Count + 1)
                    contactos.Add(contacto)
                Else
                    contactos(contactos.IndexOf(anterior)) = contacto
                End If
                Return contacto("Id")
            Case "GetUser"
                Return busca("UserName", p("User"))
            Case "GetUserById"
                Return busca("Id", p("UserId"))
            Case "ActivateUser"
                Dim contacto = busca("Id", p("UserId"))
                If contacto IsNot Nothing Then contacto("IsActivated") = "true"
                Return contacto
            Case "ContactEmailExists"
                Return busca("Email", p("Email")) IsNot Nothing
            Case "ContactUserNameExists"
                Return busca("UserName", p("UserName")) IsNot Nothing
            Case "GetGuardataConnectionInfo"
                Return New Dictionary(Of String, String) From {
                    {"Login", ConfigurationManager.AppSettings("Login")},
                    {"Password", ConfigurationManager.AppSettings("Password")},
                    {"Server", ConfigurationManager.AppSettings("Servidor")}}
            Case "RegisterGuardataPurchase"
                Return False
        End Select
        Throw New InvalidOperationException("Operación desconocida: " & op.LocalName)
    End Function
End Class

Module Program
    Sub Main()
        Dim port = CInt(ConfigurationManager.AppSettings("Puerto"))
        Dim servicio As New ServicioGuardata(port)
        servicio.Start()
        Console.WriteLine("ServicioGuardata: http://127.0.0.1:" & port & "/")
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
