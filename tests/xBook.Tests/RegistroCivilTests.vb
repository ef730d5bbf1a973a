Imports System.Dynamic
Imports ConsultaCiudadanoStandIn
Imports LORVAVEX.MINETRA.xBook
Imports LORVAVEX.MINETRA.xBook.WSConsultaCiudadano

' X3/X4 clinic: Clinica_RegistroCivil_ValidaCedula, called by name, looks the book's id up in the
' citizen registry (its stand-in, on the address of xBook's setting) and writes the citizen into the book.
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

    Private Shared Function Valida(ByVal cedula As String, ByVal cajas As List(Of String)) As Libro
        Dim libro As New Libro With {.BookValues = New Valores With {.Cedula = cedula}}
        Using mensajes As New MessageBoxes()
            Assert.True(xBook.Clinica_RegistroCivil_ValidaCedula(libro, Nothing))
            cajas.AddRange(mensajes.Texts)
        End Using
        Return libro
    End Function

    <Fact>
    Public Sub FillsTheBookWithTheCitizenFoundAndReportsAnUnknownId()
        Dim nui = CStr(DateTime.Now.Ticks Mod 10000000000L)
        Dim registros = IO.Path.GetTempFileName()
        IO.File.WriteAllText(registros, "<ciudadanos><ciudadano><NUI>" & nui & "</NUI><Nombre>PEREZ LOPEZ ANA</Nombre>" &
            "<FechaNacimiento>03/02/1980</FechaNacimiento><Sexo>M</Sexo><Calle>AV. SUCRE</Calle><NumeroCasa>12</NumeroCasa>" &
            "<Domicilio>CENTRO</Domicilio><Instruccion>SUPERIOR</Instruccion><LugarNacimiento>QUITO</LugarNacimiento>" &
            "<EstadoCivil>CASADO</EstadoCivil><Profesion>MEDICO</Profesion></ciudadano></ciudadanos>")
        Dim servicio As New ServicioConsultaCiudadano(New ConsultaCiudadanoClient().Endpoint.Address.Uri.Port, registros)
        servicio.Start()
        Try
            Dim cajas As New List(Of String)
            Dim libro = Valida(" " & nui & " ", cajas)
            Assert.Equal(New Object() {"PEREZ LOPEZ ANA", "03/02/1980", "MASCULINO", "AV. SUCRE - 12 - CENTRO", "SUPERIOR", "QUITO", "CASADO", "MEDICO"}, libro.BookValues.Escritos)
            Assert.Empty(cajas)
            Valida("X" & nui, cajas)
            Assert.Equal({"No se encontraron datos para esta identificacion."}, cajas)
        Finally
            servicio.Stop()
            IO.File.Delete(registros)
        End Try
    End Sub

    <Fact>
    Public Sub WithoutTheRegistryTheErrorIsShownAndTheCheckFails()
        Dim libro As New Libro With {.BookValues = New Valores With {.Cedula = "0912345678"}}
        Using mensajes As New MessageBoxes()
            Assert.False(xBook.Clinica_RegistroCivil_ValidaCedula(libro, Nothing))
            Assert.StartsWith("General.Clinica_RegistroCivil_ValidaCedula()", Assert.Single(mensajes.Texts))
        End Using
        Assert.Empty(libro.BookValues.Escritos)
    End Sub

End Class
