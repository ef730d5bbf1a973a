' Business-level view object that wraps the data-layer CLS_VIEW record. The copy constructor maps
' each data-layer column onto the inherited CLS_Template properties, and the two search methods
' work the other way, turning a partly filled CLS_View into a data-layer filter. Both searches
' compare the input against a freshly constructed CLS_View and copy only the fields that differ,
' so a property left at its default is never used as a criterion. FindBy returns full objects
' built through the copy constructor, while SimpleHelp_FindBy returns light entries holding only
' Id and Description. The remaining shared functions forward straight to the data layer and return
' its result unchanged.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports System.Data
Namespace eBook.BusinessLayer
    Partial Public Class CLS_View
        Inherits CLS_Template
#Region "Variables"
#End Region
#Region "Propiedades"
        Public Property ConnectionString As String
#End Region
#Region "Constructor"
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Builds the object from a data-layer row; a Nothing row leaves every property at its
        ''' default.
        ''' </summary>
        Public Sub New(ByVal Template As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW)
            Me.LoadFromObject(Template)
        End Sub
#End Region
#Region "Métodos"
        ''' <summary>
        ''' Copies ten data-layer columns into the matching inherited properties. Any failure is
        ''' written to the console and rethrown as a new Exception whose message is the localized
        ''' construct-error text formatted with the original message, so the original exception type
        ''' is not kept.
        ''' </summary>
        Private Sub LoadFromObject(ByVal Source As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW)
            Dim Item As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW
            Try
                If Not Source Is Nothing Then
                    With Source
                        Item = Source
                        Me.BookId = Item.Cve_Bloq

                        Me.CommonTemplate = Item.Common_Template

                        Me.Description = Item.Desc_Doc

                        Me.Id = Item.Cve_Doc

                        Me.LastModification = Item.Ult_Acc

                        Me.LastPassword = Item.Ult_Pasw

                        Me.ParentTemplate = Item.PlantillaPadre

                        Me.PnlHeight = Item.Alto_Pnlenc

                        Me.Status = Item.Estatus

                        Me.Version = Item.Version
                        Item = Nothing
                    End With
                End If
            Catch ex As System.Exception
                Dim msg As String = String.Format(LORVAVEX.MINETRA.CoreFoundation.Languages.CLS_ERROR_INVOK_CONTRUCT_OBJECT, ex.Message)
                System.Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
        End Sub

        ''' <summary>
        ''' Query-by-example search that returns Nothing, not an empty list, when Template is
        ''' Nothing or no rows come back. LastModification, LastPassword and Version are not carried
        ''' into the filter, so setting them has no effect on the search.
        ''' </summary>
        Public Shared Function FindBy(ByVal Template As CLS_View) As List(Of CLS_View)
            Dim Criteria As CLS_View
            Dim Row As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW
            Dim Filter As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW
            Dim Defaults As CLS_View
            Dim Index As Integer
            Dim Rows As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW()
            Dim Result As System.Collections.Generic.List(Of CLS_View) = Nothing
            Try
                If Template IsNot Nothing Then
                    ' The new instance supplies the default values to compare against. For
                    ' example, with only BookId set to 7, the filter gets Cve_Bloq = 7 and every
                    ' other filter field stays as constructed.
                    Defaults = New CLS_View()
                    Filter = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW()
                    Criteria = Template
                    If (Criteria.BookId <> Defaults.BookId) Then
                        Filter.Cve_Bloq = Criteria.BookId
                    End If
                    If (Criteria.CommonTemplate <> Defaults.CommonTemplate) Then
                        Filter.Common_Template = Criteria.CommonTemplate
                    End If
                    ' Description and Status are compared after Trim and ToUpper, so a value that
                    ' differs from the default only by case or surrounding spaces is not used.
                    ' When the value is used, the untrimmed original is passed to the filter.
                    If (Criteria.Description.Trim.ToUpper <> Defaults.Description.Trim.ToUpper) Then
                        Filter.Desc_Doc = Criteria.Description
                    End If
                    If (Criteria.Id <> Defaults.Id) Then
                        Filter.Cve_Doc = Criteria.Id
                    End If
                    If (Criteria.ParentTemplate <> Defaults.ParentTemplate) Then
                        Filter.PlantillaPadre = Criteria.ParentTemplate
                    End If
                    If (Criteria.PnlHeight <> Defaults.PnlHeight) Then
                        Filter.Alto_Pnlenc = Criteria.PnlHeight
                    End If
                    If (Criteria.Status.Trim.ToUpper <> Defaults.Status.Trim.ToUpper) Then
                        ' CChar keeps only the first character of Status, so "AB" filters on "A".
                        Filter.Estatus = CChar(Criteria.Status)
                    End If

                    ' The filter object is also the instance the search runs on.
                    Rows = Filter.FindBy(Filter)
                    If (Rows IsNot Nothing AndAlso Rows.Length > 0) Then
                        Dim Items As New System.Collections.Generic.List(Of CLS_View)
                        For Index = 0 To Rows.Length - 1 Step 1
                            Row = Rows(Index)
                            ' Nothing entries in the returned array are skipped rather than
                            ' wrapped, so the list can be shorter than Rows.
                            If (Not Row Is Nothing) Then
                                Items.Add(New CLS_View(Row))
                            End If
                        Next
                        Result = Items
                        ' Exit Try leaves the block straight away and goes to Return Result,
                        ' skipping the Criteria reset.
                        Exit Try
                    End If
                    Criteria = Nothing
                End If
            Catch ex As System.Exception
                Dim msg As String = String.Format(LORVAVEX.MINETRA.CoreFoundation.Languages.CLS_ERROR_INVOK_CONTRUCT_OBJECT, ex.Message)
                System.Console.WriteLine(msg)
                Throw New Exception(msg)
            End Try
            Return Result
        End Function

        ''' <summary>
        ''' Help-list search using the same default-comparison filtering as FindBy, but with exact
        ''' comparisons where case and spaces count, and with LastPassword included. It returns
        ''' Nothing when View is Nothing or the data layer returns Nothing, and an empty array when
        ''' the data layer returns no rows.
        ''' </summary>
        Public Shared Function SimpleHelp_FindBy(ByVal View As CLS_View) As CLS_View()
            Dim Filter As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW
            Dim Defaults As CLS_View
            Dim Rows As LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW()
            Dim Views As CLS_View() = Nothing
            Dim Index As Integer
            Dim Result As CLS_View() = Nothing
            Try
                If Not View Is Nothing Then
                    Defaults = New CLS_View()
                    Filter = New LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW()
                    If Not View.BookId = Defaults.BookId Then
                        Filter.Cve_Bloq = View.BookId
                    End If
                    If Not View.CommonTemplate = Defaults.CommonTemplate Then
                        Filter.Common_Template = View.CommonTemplate
                    End If
                    If Not View.Description = Defaults.Description Then
                        Filter.Desc_Doc = View.Description
                    End If
                    If Not View.Id = Defaults.Id Then
                        Filter.Cve_Doc = View.Id
                    End If
                    If Not View.LastPassword = Defaults.LastPassword Then
                        Filter.Ult_Pasw = View.LastPassword
                    End If
                    If Not View.ParentTemplate = Defaults.ParentTemplate Then
                        Filter.PlantillaPadre = View.ParentTemplate
                    End If
                    If Not View.PnlHeight = Defaults.PnlHeight Then
                        Filter.Alto_Pnlenc = View.PnlHeight
                    End If
                    If Not View.Status = Defaults.Status Then
                        Filter.Estatus = CChar(View.Status)
                    End If
                    Rows = LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW.SimpleHelp_FindBy(Filter)
                    If Not Rows Is Nothing Then
                        ' Starts with an empty array whose upper bound is -1 and grows it by one
                        ' slot for each non-Nothing row. For example, rows [a, Nothing, b] give a
                        ' two-element array.
                        Views = New CLS_View(-1) {}
                        For Index = 0 To Rows.Length - 1 Step 1
                            If Not Rows(Index) Is Nothing Then
                                ReDim Preserve Views(Views.Length)
                                ' Only Id and Description are filled in; every other property
                                ' keeps its default value.
                                Views(Views.Length - 1) = New CLS_View()
                                With Views(Views.Length - 1)
                                    .Id = Rows(Index).Cve_Doc
                                    .Description = Rows(Index).Desc_Doc
                                End With
                            End If
                        Next
                    End If
                    Result = Views
                End If
            Catch ex As System.Exception
                ' Errors are written to the console and then rethrown to the caller.
                Console.WriteLine(LORVAVEX.MINETRA.CoreFoundation.Languages.CLS_METHOD_VIEW_1_A_B + ex.TargetSite.Name + LORVAVEX.MINETRA.CoreFoundation.Languages.CLS_ERROR_LOADING_TEMPLATE_VIEW + ex.Message)
                ' Throw with no argument rethrows the original exception with its type intact,
                ' unlike FindBy, which wraps it in a new Exception.
                Throw
            End Try
            Return Result
        End Function
        ''' <summary>
        ''' Returns the data layer's help table with no filtering or conversion.
        ''' </summary>
        Public Shared Function GetSimpleHelpTable() As DataTable
            Return LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW.GetSimpleHelpTable()
        End Function
        ''' <summary>
        ''' Passes BookId through unchanged to the data layer's book-filtered help table.
        ''' </summary>
        Public Shared Function GetSimpleHelpTable(ByVal BookId As Integer) As DataTable
            Return LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW.GetSimpleHelpTable(BookId)
        End Function
        ''' <summary>
        ''' Same forwarding as the BookId overload, but to the data layer's external-book variant.
        ''' </summary>
        Public Shared Function GetSimpleHelpTableExternalBook(ByVal BookId As Integer) As DataTable
            Return LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW.GetSimpleHelpTableExternalBook(BookId)
        End Function
        ''' <summary>
        ''' Although this is an instance method, it reads no instance state; the id comes from the
        ''' data layer's lookup by view name.
        ''' </summary>
        Public Function GetId(ByVal ViewName As String) As Integer
            Return LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW.GetViewId(ViewName)
        End Function
        ''' <summary>
        ''' Forwards to the data layer and returns its table unchanged.
        ''' </summary>
        Public Shared Function GetSimpleHelpTableActualizarProyectobyBiblioteca() As DataTable
            Return LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.CLS_VIEW.GetSimpleHelpTableActualizarProyectobyBiblioteca()
        End Function

#End Region
    End Class
End Namespace
