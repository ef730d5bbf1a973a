' Saves product-information records, inserting or updating according to the Id, and after each
' save reports the product version to a license service proxy. The parameterless Save reads the
' running application's version into the entity supplied by the data layer, then passes that
' entity to the other Save. The connection string is kept on the data-layer object held in a
' field.
Imports System
Namespace Welravia.BusinessLayer

Public Class CLS_ProductInfo

#Region "data members"

    Public Const WelraviaExeFile As String = "Welravia.exe"
    ''' <summary>
    ''' Shared by every member, and it holds the connection string as well.
    ''' </summary>
    Private objCLS_ProductInfoDAL As DataLayer.CLS_ProductInfo = New DataLayer.CLS_ProductInfo()

#End Region

#Region "Property"

    Public Property ConnectionString() As String
        Get
            Return objCLS_ProductInfoDAL.ConnectionString
        End Get
        Set(ByVal value As String)
            objCLS_ProductInfoDAL.ConnectionString = value
        End Set
    End Property

#End Region

#Region "Constructor"

#End Region

    Public Function GetEntityObject() As EntityObjects.CLS_ProductInfo
        Return objCLS_ProductInfoDAL.GetEntityObject()
    End Function


#Region "Functions"

#Region "Insert Methods"

    ''' <summary>
    ''' Inserts or updates a product info record.
    ''' </summary>
    ''' <param name="ProductInfo"><see cref="EntityObjects.CLS_ProductInfo"/> to be saved</param>
    Public Function Save(ProductInfo As EntityObjects.CLS_ProductInfo) As Integer
        Try
            Dim resultOperation As Integer = 0
            If ProductInfo IsNot Nothing Then
                ' An Id of 0 marks a record that has not yet been stored, so it is inserted; any
                ' other Id updates the existing row.
                If ProductInfo.Id = 0 Then
                    Dim result = objCLS_ProductInfoDAL.Insert(ProductInfo)
                    resultOperation = result
                Else
                    Dim result = objCLS_ProductInfoDAL.Update(ProductInfo)
                    resultOperation = result
                End If

                ' A license-service failure is swallowed, so the insert or update already done
                ' still counts and its result is returned.
                Try
                    Dim Sender As New Chk_Net.BusinessLayer.CLS_LicenseServiceProxy()
                    Sender.LicenseServiceActive()
                    Sender.UpdateProjectVersion(CInt(LORVAVEX.EVRERA.[GLOBAL].CONFIG.ProjectCode), ProductInfo.WelraviaVersion)
                Catch
                End Try

                Return resultOperation
            Else
                Throw New Exception("Invalid Argument CLS_ProductInfoInfo NULL")
            End If
        Catch ex As Exception
            Console.WriteLine("Error :{0}", ex.Message)
            Throw New Exception(String.Format("Error :{0}", ex.Message))
        End Try
    End Function


    Public Function Save() As Integer
        Try
            Dim AppWelraviaVersion As String = My.Application.Info.Version.ToString
            Dim ProductInfo = objCLS_ProductInfoDAL.GetEntityObject()

            ' When the version string is empty, nothing is saved and the entity's current Id is
            ' returned.
            If Not String.IsNullOrEmpty(AppWelraviaVersion) Then
                ProductInfo.WelraviaVersion = AppWelraviaVersion
                Save(ProductInfo)
            End If

            ' The result of Save(ProductInfo) is discarded. The value returned is the entity's Id
            ' as it stands after that call.
            Return CInt(ProductInfo.Id)

        Catch

            ' Every exception, including ones rethrown by Save(ProductInfo), becomes -1, so
            ' callers test for -1 rather than catching.
            Return -1


        End Try

    End Function

#End Region

#End Region

End Class
End Namespace
