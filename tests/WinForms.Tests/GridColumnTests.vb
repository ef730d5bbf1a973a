Imports DevExpress.XtraGrid.Columns
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.Interfaces
Imports LORVAVEX.MINETRA.WinForms.eBook.Controls
' The book grid columns: the detail column with its field definition, the link column with its field.
Public Class GridColumnTests

    <Fact>
    Public Sub ColumnsCarryTheirFieldApartFromTheGrid()
        Dim columna As New CLS_DetailGridColumn()
        ' Through iField the column stores Description and SectionType, which read back through
        ' the column itself.
        Dim campo As iField = columna
        campo.Description = "Cliente"
        campo.SectionType = "H"c
        columna.FieldName = "CLIENTE"
        Assert.Equal("Cliente", columna.Description)
        Assert.Equal("H"c, columna.SectionType)
        ' The column's own FieldName does not reach the base GridColumn's, which stays empty.
        Assert.Equal("", CType(columna, GridColumn).FieldName)

        Dim plantilla As New CLS_Template_Fields() With {.Description = "Factura"}
        Using grid As New System.Windows.Forms.DataGridView()
            grid.Columns.Add(New CLS_FieldLinkColumn(plantilla))
            ' The link column keeps the very template it was built with after a DataGridView takes
            ' it in.
            Assert.Same(plantilla, CType(grid.Columns(0), CLS_FieldLinkColumn).Field)
        End Using
    End Sub

End Class
