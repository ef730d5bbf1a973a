Imports System.Collections.Generic
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.ABCP.DataLayer

Namespace ABCP.BusinessLayer
Public Class CLS_ProjectPermit
    ''' <summary>
    ''' The data-layer object is created with each instance, and the ConnectionString property below
    ''' reads and writes its value directly rather than keeping a copy.
    ''' </summary>
    Private DbProjectPermit As DataLayer.CLS_ProjectPermit = New DataLayer.CLS_ProjectPermit()

    Public Property ConnectionString() As String
        Get
            Return DbProjectPermit.ConnectionString
        End Get
        Set(ByVal value As String)
            DbProjectPermit.ConnectionString = value
        End Set
    End Property

    Public Function GetProjectPermitions(ByVal Iniciales As String) As Hashtable
        Return DbProjectPermit.GetProjectPermitions(Iniciales)
    End Function

    Public Function SaveProjectPermitions(ByVal Iniciales As String, ByVal ProjectPermitions As Hashtable) As Boolean
        Return DbProjectPermit.SaveProjectPermitions(Iniciales, ProjectPermitions)
    End Function

    Public Function GetProjectPermitionsDbMinetra(ByVal Iniciales As String) As List(Of (ProjectCode As String, Permited As Boolean, ProjectId As Integer))
        Return DbProjectPermit.GetProjectPermitionsDbMinetra(Iniciales)
    End Function

    ''' <summary>
    ''' Permission is granted by default: empty initials, a ProjectId of zero or less, or a null or
    ''' empty table all return True.
    ''' </summary>
    Public Function UserHasPermitionToProject(ByVal Iniciales As String,
                                            ByVal ProjectId As Integer) As Boolean
        If Not String.IsNullOrEmpty(Iniciales) Then
            If ProjectId > 0 Then
                Dim Projects As Collections.Hashtable = GetProjectPermitions(Iniciales)

                ' The lookup uses the integer id as the key, and its result is converted to
                ' Boolean. A missing key yields Nothing, which converts to False, so with the
                ' table {5: True} the ProjectId 7 is denied.
                If Projects IsNot Nothing AndAlso Projects.Keys.Count > 0 AndAlso Not Projects(ProjectId) Then
                    Return False
                End If
            End If
        End If

        Return True
    End Function

End Class
End Namespace
