' Holds the eBank book's connection string, copied from the global configuration when one exists.
Imports LORVAVEX.EVRERA

Namespace eBOOK.DataLayer.DefaultBooks

    Public Class CLS_BankDAL

        Public Const BookName As String = "eBank"

        Public Sub New()
            If [GLOBAL].CONFIG IsNot Nothing Then
                ' A missing configuration or empty string leaves ConnectionString as Nothing until
                ' a caller sets it.
                If Not String.IsNullOrEmpty([GLOBAL].CONFIG.SystemConnectionString) Then ConnectionString = [GLOBAL].CONFIG.SystemConnectionString
            End If
        End Sub

        Public Property ConnectionString As String

    End Class

End Namespace
