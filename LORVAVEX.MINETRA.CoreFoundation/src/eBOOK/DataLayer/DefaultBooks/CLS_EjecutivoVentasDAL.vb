' Builds the data-access object for the Ejecutivo Ventas book by taking the system connection
' string and asking the master lookup for the book's header and detail table names, failing
' construction when no connection string is configured.
Option Strict ON
Imports LORVAVEX.MINETRA
Imports LORVAVEX.EVRERA.[GLOBAL]
Imports MinetraFoundation.v5020200.Framework


Namespace eBOOK.DataLayer.DefaultBooks
Public Class CLS_EjecutivoVentasDAL

#Region "Constants"
    ''' <summary>
    ''' Key passed to the master lookup to find this book's header and detail table names.
    ''' </summary>
    Public Const BookName As String = "Ejecutivo Ventas"
#End Region

#Region "Properties"
    Private m_encabezadoTable As String = String.Empty
    Private m_detalleTable As String = String.Empty
    Public Property ConnectionString As String
#End Region

#Region "Constructors"
    Public Sub New()

        'Obtengo Cadena de Conexion y nombre de Tablas para Encabezado y Detalle plantilla anexos
        If CONFIG IsNot Nothing AndAlso Not String.IsNullOrEmpty(CONFIG.SystemConnectionString) Then
            Me.ConnectionString = CONFIG.SystemConnectionString
            ' The header field always starts empty at this point, so both names are fetched on
            ' every construction.
            If String.IsNullOrWhiteSpace(Me.m_encabezadoTable) Then
                Dim Maestra As New CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}
                Me.m_encabezadoTable = Maestra.GetHeaderTableName(BookName)
                Me.m_detalleTable = Maestra.GetDetailTableName(BookName)
            End If
        Else
            Throw New Exception("System ConnectionString was not found!")
        End If
    End Sub
#End Region

End Class
End Namespace
