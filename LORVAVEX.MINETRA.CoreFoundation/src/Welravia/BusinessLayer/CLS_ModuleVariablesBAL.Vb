Imports System
Imports System.Data
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Welravia.BusinessLayer

Public Class CLS_ModuleVariablesBAL

#Region "data members"

    Dim _connectionString As String
    Private objCLS_ModuleVariablesDAL As CLS_ModuleVariablesDAL = New CLS_ModuleVariablesDAL()

#End Region

#Region "Property"

    Public Property ConnectionString() As String
        Get
            Return _connectionString
        End Get
        Set(ByVal value As String)
            _connectionString = value
            If objCLS_ModuleVariablesDAL IsNot Nothing Then
                objCLS_ModuleVariablesDAL.ConnectionString = _connectionString
            End If
        End Set
    End Property

#End Region

#Region "Constructor"

    Sub New()
    End Sub

#End Region

#Region "Functions"

#Region "Insert Methods"


    Public Function Insert(ByVal ModuleVariablesInfo As CLS_ModuleVariablesInfo) As Integer

        Return objCLS_ModuleVariablesDAL.Insert(ModuleVariablesInfo)

    End Function

#End Region

#Region "Update Methods"

    Public Function Update(ByVal ModuleVariablesInfo As CLS_ModuleVariablesInfo) As Integer

        Return objCLS_ModuleVariablesDAL.Update(ModuleVariablesInfo)


    End Function

#End Region

#Region "Delete Methods"


    Public Function Delete(ByVal ModuleVariablesInfo As CLS_ModuleVariablesInfo) As Integer

        Return objCLS_ModuleVariablesDAL.Delete(ModuleVariablesInfo)


    End Function

#End Region

#Region "Select Methods"

    Public Function findBy(ByVal Var As CLS_ModuleVariablesInfo) As CLS_ModuleVariablesInfo()

        Return objCLS_ModuleVariablesDAL.findBy(Var)

    End Function

#End Region

#End Region


#Region "Help Table"

    Public Function GetSimpleHelpTable() As DataTable

        Return objCLS_ModuleVariablesDAL.GetSimpleHelpTable()

    End Function

    Public Function GetSimpleHelpTable(OptionType As String) As DataTable

        Return objCLS_ModuleVariablesDAL.GetSimpleHelpTable(OptionType)

    End Function


#End Region

End Class
End Namespace
