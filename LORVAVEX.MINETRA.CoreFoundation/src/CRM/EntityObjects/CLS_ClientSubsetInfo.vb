' Holds a named record with Nombre, Descripcion and Sentencia strings and an integer Id. ToString
' returns Nombre, so string conversions show the name. FieldName gives the column name for each of
' the four properties, with Id mapped to "num_doc".
Namespace CRM.EntityObjects
    Public Class CLS_ClientSubsetInfo
        Private _Id As Integer
        Public Property Id() As Integer
            Get
                Return Me._Id
            End Get
            Set(ByVal value As Integer)
                Me._Id = value
            End Set
        End Property

        Private _Nombre As String = String.Empty
        Public Property Nombre() As String
            Get
                Return Me._Nombre
            End Get
            Set(ByVal value As String)
                Me._Nombre = value
            End Set
        End Property

        Private _Descripcion As String = String.Empty
        Public Property Descripcion() As String
            Get
                Return Me._Descripcion
            End Get
            Set(ByVal value As String)
                Me._Descripcion = value
            End Set
        End Property

        ''' <summary>
        ''' Sentencia is kept as free text with no parsing or checks here; like the other strings it
        ''' starts as String.Empty.
        ''' </summary>
        Private _Sentencia As String = String.Empty
        Public Property Sentencia() As String
            Get
                Return Me._Sentencia
            End Get
            Set(ByVal value As String)
                Me._Sentencia = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the backing field directly. A new object therefore yields an empty string, and
        ''' an object whose Nombre was set to Nothing yields Nothing.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me._Nombre
        End Function

        Public Class FieldName
            Public Const Id As String = "num_doc"
            Public Const Nombre As String = "Nombre"
            Public Const Descripcion As String = "Descripcion"
            Public Const Sentencia As String = "Sentencia"
        End Class
    End Class

End Namespace
