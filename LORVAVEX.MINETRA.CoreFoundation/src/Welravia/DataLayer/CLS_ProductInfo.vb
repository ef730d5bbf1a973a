Namespace Welravia.DataLayer
''' <summary>
''' The installed product's version, one Welravia_ProductInfo row. Columns from
''' EntityObjects.CLS_ProductInfo (Field_Id, Field_WelraviaVersion).
''' </summary>
Public Class CLS_ProductInfo
    Inherits CLS_BaseDataObject

#Region "Methods"

    ''' <summary>
    ''' The stored row, or a new product info (Id 0) while there is none.
    ''' </summary>
    Public Function GetEntityObject() As EntityObjects.CLS_ProductInfo
        Dim Table As DataTable = ExecuteDatatable("SELECT TOP 1 Id, WelraviaVersion FROM Welravia_ProductInfo ORDER BY Id", Nothing, Nothing)
        Dim Info As New EntityObjects.CLS_ProductInfo
        If Table.Rows.Count > 0 Then
            Info.Id = CLng(Table.Rows(0)(EntityObjects.CLS_ProductInfo.Field_Id))
            Info.WelraviaVersion = Table.Rows(0)(EntityObjects.CLS_ProductInfo.Field_WelraviaVersion).ToString
        End If
        Return Info
    End Function

    ''' <summary>
    ''' Stores the new row's id in ProductInfo and returns it.
    ''' </summary>
    Public Function Insert(ByVal ProductInfo As EntityObjects.CLS_ProductInfo) As Integer
        ProductInfo.Id = InsertRow("Welravia_ProductInfo", {EntityObjects.CLS_ProductInfo.Field_WelraviaVersion}, {If(ProductInfo.WelraviaVersion, String.Empty)})
        Return CInt(ProductInfo.Id)
    End Function

    ''' <summary>
    ''' Returns the rows updated.
    ''' </summary>
    Public Function Update(ByVal ProductInfo As EntityObjects.CLS_ProductInfo) As Integer
        Return UpdateRow("Welravia_ProductInfo", EntityObjects.CLS_ProductInfo.Field_Id, ProductInfo.Id, {EntityObjects.CLS_ProductInfo.Field_WelraviaVersion}, {If(ProductInfo.WelraviaVersion, String.Empty)})
    End Function

#End Region

End Class
End Namespace
