' Business-layer counterpart of the data-layer filter-detail record, carrying the same fields with
' property-grid metadata. The constructor that takes a data-layer object copies its fields in
' through Init. GetContract converts an array back to data-layer objects. The environment variable
' is held here as an enum and on the data side as an integer, so it is cast in each direction.
' Both copy routines list the same fourteen fields, so a field added to one must be added to the
' other to survive a round trip.
Imports System.ComponentModel
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects

Namespace eBook.BusinessLayer
    Public Class CLS_TemplateFilters_Detail

        ''' <summary>
        ''' Leaves every property at its initializer: empty strings, False flags and zero for Id,
        ''' FieldHelpId and EnvironmentVariable.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Builds an instance from a data-layer record; passing Nothing gives the same state as the
        ''' parameterless constructor.
        ''' </summary>
        Public Sub New(ByVal Filter As DataLayer.CLS_TemplateFilters_Detail)
            Init(Filter)
        End Sub

        ''' <summary>
        ''' Copies each data-layer field onto this instance. Any exception is written to the console
        ''' and rethrown as a new System.Exception that carries only the original message text.
        ''' </summary>
        Private Sub Init(ByVal oFilter As DataLayer.CLS_TemplateFilters_Detail)
            Try
                If Not oFilter Is Nothing Then
                    With oFilter
                        Me.Ask = .Ask
                        Me.Concatena = .Concatena
                        Me.DefValue = .DefValue
                        Me.FieldBookType = .FieldBookType
                        Me.FieldDescription = .FieldDescription
                        Me.FieldName = .FieldName
                        Me.Id = .Id
                        Me.Operator = .Operator
                        Me.SectionType = .SectionType
                        Me.VariableName = .VariableName
                        ' The integer is cast to the enum without checking it against the defined
                        ' members, so an unknown number is kept as is.
                        Me.EnvironmentVariable = CType(.EnvironmentVariable, CLS_EnvironmentVariables.eVariable)
                        Me.Obligatorio = .Obligatorio
                        Me.SoloLectura = .SoloLectura
                        Me.FieldHelpId = .FieldHelpId
                    End With
                End If
            Catch ex As Exception
                Console.WriteLine($"λσgϊnτ failυrε: {ex.Message}")
                Throw New System.Exception($"λσgϊnτ failυrε: {ex.Message}")
            End Try
        End Sub

        ''' <summary>
        ''' Returns Nothing for a Nothing input. Otherwise it returns an array, possibly empty,
        ''' holding one new data-layer copy per non-null element, in input order.
        ''' </summary>
        Friend Shared Function GetContract(ByVal eDataFilter() As CLS_TemplateFilters_Detail) As DataLayer.CLS_TemplateFilters_Detail()
            Dim oListFilter() As DataLayer.CLS_TemplateFilters_Detail = Nothing

            Try
                If Not eDataFilter Is Nothing Then
                    ' Starts from an empty array so that an input with no usable elements yields a
                    ' zero-length array rather than Nothing.
                    oListFilter = New DataLayer.CLS_TemplateFilters_Detail() {}
                    For Each oFilter As CLS_TemplateFilters_Detail In eDataFilter
                        ' Null elements are skipped rather than copied. For example, an input of
                        ' three elements whose middle one is Nothing yields a two-element array
                        ' holding the first and third.
                        If Not oFilter Is Nothing Then
                            ' The new upper bound equals the current length, so each pass grows
                            ' the array by exactly one slot: length 0 becomes 1, then 1 becomes 2.
                            ' The last slot is then filled.
                            ReDim Preserve oListFilter(oListFilter.Length)
                            oListFilter(oListFilter.Length - 1) = New DataLayer.CLS_TemplateFilters_Detail()
                            With oListFilter(oListFilter.Length - 1)
                                .Ask = oFilter.Ask
                                .Concatena = oFilter.Concatena
                                .DefValue = oFilter.DefValue
                                .FieldBookType = oFilter.FieldBookType
                                .FieldDescription = oFilter.FieldDescription
                                .FieldName = oFilter.FieldName
                                .Id = oFilter.Id
                                .Operator = oFilter.Operator
                                .SectionType = oFilter.SectionType
                                .VariableName = oFilter.VariableName
                                ' The reverse of the cast in Init; the enum is stored in the data
                                ' layer as its underlying integer.
                                .EnvironmentVariable = CInt(oFilter.EnvironmentVariable)
                                .Obligatorio = oFilter.Obligatorio
                                .SoloLectura = oFilter.SoloLectura
                                .FieldHelpId = oFilter.FieldHelpId
                            End With
                        End If
                    Next
                End If
                Return oListFilter
            Catch ex As Exception
                Console.WriteLine($"σpєπατισn failυrε: {ex.Message}")
                Throw New System.Exception($"σpєπατισn failυrε: {ex.Message}")
            End Try
        End Function

        ''' <summary>
        ''' Copied in both directions but carries no display metadata, unlike most of the other
        ''' properties.
        ''' </summary>
        Public Property Id() As Integer

        <Category("Data")>
        <DesignOnly(False)>
        <Browsable(True)>
        <Bindable(True)>
        <[ReadOnly](True)>
        <DisplayName("NombreVariable")>
        <Description("Nombre de la variable que se utilizará para identificar este filtro.")>
        Public Property VariableName() As String = String.Empty

        ''' <summary>
        ''' Per its description, holds the and/or word that joins this filter to the others.
        ''' </summary>
        <Category("Data")>
        <DesignOnly(False)>
        <Browsable(True)>
        <Bindable(True)>
        <[ReadOnly](True)>
        <DisplayName("Concatenador")>
        <Description("Operador booleano tipo and/or que se utilizará para concatenar este filtro con los demás.")>
        Public Property Concatena() As String = String.Empty

        <Category("Data")>
        <DesignOnly(False)>
        <Browsable(True)>
        <Bindable(True)>
        <[ReadOnly](True)>
        <DisplayName("NombreCampo")>
        <Description("Nombre del campo de la base de datos que se utilizará para filtrar la información.")>
        Public Property FieldName() As String = String.Empty

        <Category("Data")>
        <DesignOnly(False)>
        <Browsable(True)>
        <Bindable(True)>
        <[ReadOnly](True)>
        <DisplayName("Descripcion")>
        <Description("Obtiene o establece la descripción del filtro")>
        Public Property FieldDescription() As String = String.Empty

        <Category("Data")>
        <DesignOnly(False)>
        <Browsable(True)>
        <Bindable(True)>
        <[ReadOnly](True)>
        <DisplayName("Tipo")>
        <Description("Tipo de campo de minetra que corresponde al campo con el cual se hace el filtrado de la información.")>
        Public Property FieldBookType() As String = String.Empty

        <Category("Data")>
        <DesignOnly(False)>
        <Browsable(True)>
        <Bindable(True)>
        <[ReadOnly](True)>
        <DisplayName("Seccion")>
        <Description("Sección a la cual pertenece el campo con el cual se realiza el filtrado de la información.")>
        Public Property SectionType() As String = String.Empty

        <Category("Data")>
        <DesignOnly(False)>
        <Browsable(True)>
        <Bindable(True)>
        <[ReadOnly](True)>
        <DisplayName("Operador")>
        <Description("Operador que se utiliza para comparar el campo con su valor.")>
        Public Property [Operator]() As String = String.Empty

        <Category("Data")>
        <DesignOnly(False)>
        <Browsable(True)>
        <Bindable(True)>
        <[ReadOnly](True)>
        <DisplayName("ValorDefault")>
        <Description("Valor default con el caul se comparará.")>
        Public Property DefValue() As String = String.Empty

        ''' <summary>
        ''' When True, the description says the comparison value is asked of the user instead of
        ''' taken from DefValue.
        ''' </summary>
        <Category("Data")>
        <DesignOnly(False)>
        <Browsable(True)>
        <Bindable(True)>
        <[ReadOnly](True)>
        <DisplayName("Preguntar")>
        <Description("Valor booleano que indica si el valor con el cual se comparará debe preguntarse al usuario.")>
        Public Property Ask() As Boolean = False

        ''' <summary>
        ''' These two flags have no display attributes, although Init and GetContract copy them like
        ''' the other fields.
        ''' </summary>
        Public Property Obligatorio() As Boolean = False

        Public Property SoloLectura() As Boolean = False

        ''' <summary>
        ''' Has no initializer, so a new instance holds the enum's zero value until Init sets it.
        ''' </summary>
        <Category("Data")>
        <DesignOnly(False)>
        <Browsable(True)>
        <Bindable(True)>
        <[ReadOnly](True)>
        <DisplayName("VariableEntorno")>
        <Description("Obtiene o establece la variable de entorno que se utilizará como el valor para comparar el filtro.")>
        Public Property EnvironmentVariable() As CLS_EnvironmentVariables.eVariable

        <Category("Data")>
        <DesignOnly(False)>
        <Browsable(True)>
        <Bindable(True)>
        <[ReadOnly](True)>
        <DisplayName("Id Ayuda")>
        <Description("Obtiene o establece el id de la ayuda que se utilizará en este filtro.")>
        Public Property FieldHelpId() As Integer

    End Class
End Namespace
