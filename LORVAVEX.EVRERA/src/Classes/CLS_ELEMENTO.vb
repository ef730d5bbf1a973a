Imports System.Linq
Imports LORVAVEX.EVRERA.DataAccess

Namespace Classes
''' <summary>
''' Usuario en sesión ([GLOBAL].gUsuario).
''' </summary>
Public Class CLS_ELEMENTO

    ''' <summary>
    ''' El Id del usuario en la tabla USUARIOS.
    ''' </summary>
    Public Property Id As Integer

    Public Property Login As String

    Public Property Password As String

    Public Property Nombre As String

    Public Property Iniciales As String

    ''' <summary>
    ''' El nivel de autorización del usuario (USUARIOS.NIVEL).
    ''' </summary>
    Public Property Nivel As Integer

    ''' <summary>
    ''' Las iniciales del usuario y las de quienes dependen de él, directa o indirectamente
    ''' (USUARIOS.IDJEFE), separadas por comas.
    ''' </summary>
    Public Function GetInicialesYSusSubordinados(ByVal Usuario As CLS_ELEMENTO) As String
        Return String.Join(",", YSusSubordinados(Usuario).Select(Function(Fila) CStr(Fila("INICPW"))))
    End Function

    ''' <summary>
    ''' Los login del usuario y de quienes dependen de él, separados por comas.
    ''' </summary>
    Public Function GetLoginYSusSubordinados(ByVal Usuario As CLS_ELEMENTO) As String
        Return String.Join(",", YSusSubordinados(Usuario).Select(Function(Fila) CStr(Fila("LOGIN"))))
    End Function

    Private Shared Function YSusSubordinados(ByVal Usuario As CLS_ELEMENTO) As List(Of DataRow)
        Dim Usuarios As DataTable = SqlHelper.ExecuteDatatable("SELECT Id, INICPW, LOGIN, IDJEFE FROM USUARIOS", [GLOBAL].CONFIG.SystemConnectionString)
        Dim Filas As List(Of DataRow) = Usuarios.Select("Id = " & Usuario.Id).ToList()
        ' Recorre la lista mientras crece; un jefe que es su propio jefe no se vuelve a agregar.
        Dim i As Integer = 0
        Do While i < Filas.Count
            Filas.AddRange(Usuarios.Select("IDJEFE = " & CInt(Filas(i)("Id"))).Where(Function(Fila) Not Filas.Contains(Fila)))
            i += 1
        Loop
        Return Filas
    End Function

End Class
End Namespace
