Imports System.Dynamic
Imports ConsultaCiudadanoStandIn
Imports LORVAVEX.MINETRA.xBook
Imports LORVAVEX.MINETRA.xBook.WSConsultaCiudadano

''' <summary>
''' The clinic's Clinica_RegistroCivil_ValidaCedula, through Validacion_Avanzada_ as the book screens call
''' it, looks the book's id up in the citizen registry (its stand-in, on the address of xBook's setting)
''' and writes the citizen into the book.
''' </summary>
Public Class RegistroCivilTests

    ''' <summary>The clinic book's values: every value read is the id; SetData keeps what is written, in order.</summary>
    Public Class Valores
        Inherits DynamicObject
        Public Cedula As String
        Public ReadOnly Escritos As New List(Of Object)

        Public Sub SetData(ByVal Campo As String, ByVal Valor As Object)
            Escritos.Add(Valor)
        End Sub

        Public Overrides Function TryInvokeMember(binder As InvokeMemberBinder, args() As Object, ByRef result As Object) As Boolean
            result = Cedula
            Return True
        End Function
    End Class

    Public Class Libro
        Public BookValues As Valores
    End Class

    Private Shared Function Valida(Cedula As String, Mensajes As List(Of String)) As Libro
        Dim Book As New Libro With {.BookValues = New Valores With {.Cedula = Cedula}}
        Using Cajas As New MessageBoxes()
            Assert.True(xBook.Validacion_Avanzada_(Book, Nothing, "Clinica_RegistroCivil_ValidaCedula"))
            Mensajes.AddRange(Cajas.Texts)
        End Using
        Return Book
    End Function

    <Fact>
    Public Sub FillsTheBookWithTheCitizenFoundAndReportsAnUnknownId()
        Dim Nui = CStr(DateTime.Now.Ticks Mod 10000000000L)
        Dim Registros = IO.Path.GetTempFileName()
        IO.File.WriteAllText(Registros, "<ciudadanos><ciudadano><NUI>" & Nui & "</NUI><Nombre>PEREZ LOPEZ ANA</Nombre>" &
            "<FechaNacimiento>03/02/1980</FechaNacimiento><Sexo>M</Sexo><Calle>AV. SUCRE</Calle><NumeroCasa>12</NumeroCasa>" &
            "<Domicilio>CENTRO</Domicilio><Instruccion>SUPERIOR</Instruccion><LugarNacimiento>QUITO</LugarNacimiento>" &
            "<EstadoCivil>CASADO</EstadoCivil><Profesion>MEDICO</Profesion></ciudadano></ciudadanos>")
        Dim Servicio As New ServicioConsultaCiudadano(New ConsultaCiudadanoClient().Endpoint.Address.Uri.Port, Registros)
        Servicio.Start()
        Try
            Dim Mensajes As New List(Of String)
            Dim Book = Valida(" " & Nui & " ", Mensajes)
            Assert.Equal(New Object() {"PEREZ LOPEZ ANA", "03/02/1980", "MASCULINO", "AV. SUCRE - 12 - CENTRO", "SUPERIOR", "QUITO", "CASADO", "MEDICO"}, Book.BookValues.Escritos)
            Assert.Empty(Mensajes)
            ' A registry that does not know the id leaves the book's values as they were.
            Assert.Empty(Valida("X" & Nui, Mensajes).BookValues.Escritos)
            Assert.Equal({"No se encontraron datos para esta identificacion."}, Mensajes)
        Finally
            Servicio.Stop()
            IO.File.Delete(Registros)
        End Try
    End Sub

    <Fact>
    Public Sub WithoutTheRegistryTheErrorIsShownAndTheCheckFails()
        Dim Book As New Libro With {.BookValues = New Valores With {.Cedula = "0912345678"}}
        Using Cajas As New MessageBoxes()
            Assert.False(xBook.Validacion_Avanzada_(Book, Nothing, "Clinica_RegistroCivil_ValidaCedula"))
            Assert.StartsWith("General.Clinica_RegistroCivil_ValidaCedula()", Assert.Single(Cajas.Texts))
        End Using
        Assert.Empty(Book.BookValues.Escritos)
    End Sub

End Class
