' Resolves a symbolic variable to its current value at call time, reading the logged-in user from
' EVRERA.GLOBAL.gUsuario or the system clock. Callers pass an eVariable and get back an Object
' whose runtime type depends on the case, so they must cast it themselves.
Imports DevExpress.XtraEditors
Imports System.Windows.Forms
Imports DevExpress.Utils

Namespace Common.EntityObjects

    Public Class CLS_EnvironmentVariables
        ''' <summary>
        ''' Members number from zero in declaration order, so Usuario is 1 and AnioProcesoSinf is 9;
        ''' inserting a member shifts every later value.
        ''' </summary>
        Public Enum eVariable
            None = 0
            Usuario
            Contraseña
            FechaActual
            NombreDelUsuario
            InicialesDelUsuario
            InicialesYSusSubordinados
            LoginYSusSubordinados
            MesProcesoSinf
            AnioProcesoSinf
        End Enum

        Public Shared Function GetEnvironmentVariableValue(ByVal Variable As eVariable) As Object
            Dim Valor As Object

            Try
                Select Case Variable
                    Case eVariable.Contraseña
                        Valor = EVRERA.GLOBAL.gUsuario.Password
                    Case eVariable.FechaActual
                        ' Read fresh on each call, in local time.
                        Valor = Date.Now
                    Case eVariable.NombreDelUsuario
                        Valor = EVRERA.GLOBAL.gUsuario.Nombre
                    Case eVariable.Usuario
                        Valor = EVRERA.GLOBAL.gUsuario.Login
                    Case eVariable.InicialesDelUsuario
                        Valor = EVRERA.GLOBAL.gUsuario.Iniciales
                    Case eVariable.InicialesYSusSubordinados
                        ' The global user is passed to its own method, so the result reflects
                        ' whoever is logged in now.
                        Valor = EVRERA.GLOBAL.gUsuario.GetInicialesYSusSubordinados(EVRERA.GLOBAL.gUsuario)
                    Case eVariable.LoginYSusSubordinados
                        Valor = EVRERA.GLOBAL.gUsuario.GetLoginYSusSubordinados(EVRERA.GLOBAL.gUsuario)
                    Case Else
                        ' None, MesProcesoSinf and AnioProcesoSinf have no case of their own, so
                        ' they return Nothing.
                        Valor = Nothing
                End Select
            Catch ex As Exception
                Dim msg As String = String.Format("Excepción capturada:{0}", ex.Message)
                Console.WriteLine(msg)
                ' Rethrows as a plain Exception carrying only the message text; the original
                ' exception type is not kept, so callers cannot catch by specific type.
                Throw New Exception(msg)
            End Try

            Return Valor
        End Function

    End Class


End Namespace
