Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.DataLayer

Namespace ABCP.BusinessLayer
Public Class CLS_System
    Private DbSystem As DataLayer.CLS_System = New DataLayer.CLS_System()

    Public Function GetEntityObject(ByVal Id As Integer) As CLS_SystemInfo
        Return DbSystem.GetEntityObject(Id)
    End Function

    Public Function GetEntityObject(ByVal Code As String) As CLS_SystemInfo
        Return DbSystem.GetEntityObject(Code)
    End Function

    ''' <summary>
    ''' An Id of 0 means the record is new and is inserted; any other Id, including a negative one,
    ''' is sent to Update. The integer returned is whatever that data-layer call returns.
    ''' </summary>
    Public Function Save(ByVal SystemInfo As CLS_SystemInfo) As Integer
        Try
            If SystemInfo IsNot Nothing Then

                If SystemInfo.Id = 0 Then
                    Return DbSystem.Insert(SystemInfo)
                Else
                    Return DbSystem.Update(SystemInfo)
                End If

            Else
                ' This is thrown inside the Try, so a null argument also reaches the Catch below
                ' and is wrapped like any other failure.
                Throw New Exception("La información del sistema a salvar no puede ser nula.")
            End If
        Catch ex As Exception
            ' The new exception carries only the original message text, with a fixed prefix. It is
            ' printed to the console before being thrown, and the same wording is used for both
            ' the insert and update paths.
            Dim ErrorMessage As String = String.Format("Ha ocurrido un error tratando de insertar el registro: {0}", ex.Message)
            Console.WriteLine(ErrorMessage)
            Throw New Exception(ErrorMessage)
        End Try
    End Function
End Class
End Namespace
