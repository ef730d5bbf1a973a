' Holds an Int32 Id and a CoreBusiness string. Its column names are kept as constants on the class
' itself (Field_Id, Field_CoreBusiness) instead of in a nested FieldName class.
Namespace CRM.EntityObjects

    Public Class CLS_CoreBusiness_Info
        Public Const Field_Id As String = "num_doc"
        Public Const Field_CoreBusiness As String = "CoreBusiness"

        Private _Id As Int32
        Public Overloads Property Id() As Int32
            Get
                Return Me._Id
            End Get
            Set(ByVal Value As Int32)
                Me._Id = Value
            End Set
        End Property

        ''' <summary>
        ''' CoreBusiness starts as String.Empty, while Id starts at 0.
        ''' </summary>
        Private _CoreBusiness As String = String.Empty
        Public Property CoreBusiness() As String
            Get
                Return Me._CoreBusiness
            End Get
            Set(ByVal Value As String)
                Me._CoreBusiness = Value
            End Set
        End Property
    End Class
End Namespace
