Imports System
Imports System.Collections.Generic
Imports System.Data
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Namespace Welravia.BusinessLayer

Public Class CLS_OptionType

#Region "data members"

    Private objCLS_EXEC02DAL As DataLayer.CLS_EXEC02 = New DataLayer.CLS_EXEC02()
    Dim _connectionString As String

#End Region

#Region "Property"

    Public Property ConnectionString() As String
        Get
            Return _connectionString
        End Get
        Set(ByVal value As String)
            _connectionString = value
            If objCLS_EXEC02DAL IsNot Nothing Then
                objCLS_EXEC02DAL.ConnectionString = _connectionString
            End If
        End Set
    End Property

#End Region

#Region "Constructor"

    Sub New()

    End Sub

    Sub New(ConnectionString As String)
        objCLS_EXEC02DAL = New DataLayer.CLS_EXEC02(ConnectionString)
    End Sub

#End Region

#Region "Functions"

    Public Function GetEntityObject(Id As Integer) As CLS_OptionTypeInfo
        Return objCLS_EXEC02DAL.GetEntityObject(Id)
    End Function

    Public Function GetEntityObject(OptionType As String) As CLS_OptionTypeInfo
        Return objCLS_EXEC02DAL.GetEntityObject(OptionType)
    End Function

    Public Function GetId(OptionType As String) As Integer
        Return objCLS_EXEC02DAL.GetId(OptionType)
    End Function

    Public Function GetOptionTypeTable() As DataTable

        Return objCLS_EXEC02DAL.GetOptionTypeTable()


    End Function

    Public Function Save(ExeConfig As CLS_OptionTypeInfo) As Integer
        Try
            If ExeConfig IsNot Nothing Then
                If ExeConfig.Id = 0 Then
                    Return objCLS_EXEC02DAL.Insert(ExeConfig)
                Else
                    Return objCLS_EXEC02DAL.Update(ExeConfig)
                End If
            Else
                Throw New Exception("Invalid Argument ExeConfig NULL")
            End If

        Catch ex As Exception
            Console.WriteLine("Error :{0}", ex.Message)

            Throw New Exception(String.Format("Error :{0}", ex.Message))
        End Try
    End Function

    Public Function FindBy(ExeConfig As CLS_OptionTypeInfo) As List(Of CLS_OptionTypeInfo)
        Return objCLS_EXEC02DAL.FindBy(ExeConfig)
    End Function

#End Region

End Class
End Namespace
