' Describes an event attached to a book and view: which event type fires, the name of the delegate
' to call, and the in and out parameter text. Most properties wrap protected fields, so derived
' classes can reach the stored values directly; the two parameter properties are auto-implemented.
' The shared GetAvailableEventTypesTable turns the eEventType enum into a DataTable of id and name
' rows that lists every event type.
Namespace eBook.EntityObjects.InternalBooks

    Public Class BookSpecialEventInfo

        ''' <summary>
        ''' These protected backing fields let derived classes read and set values without going
        ''' through the property accessors.
        ''' </summary>
        Protected m_Id As Long

        ''' <summary>
        ''' Auto-implemented, with no backing field of its own; FieldName holds its stored name, as
        ''' it does for InParameters.
        ''' </summary>
        Property OutParameters() As String

        Property InParameters() As String

        Protected m_BookId As Integer
        Protected m_ViewId As Integer
        Protected m_EventTypeId As eEventType
        Protected m_xBookDelegateName As String

        Public Property Id() As Long
            Get
                Return m_Id
            End Get
            Set(ByVal value As Long)
                m_Id = value
            End Set
        End Property

        Public Property BookId() As Integer
            Get
                Return m_BookId
            End Get
            Set(ByVal value As Integer)
                m_BookId = value
            End Set
        End Property

        Public Property ViewId() As Integer
            Get
                Return m_ViewId
            End Get
            Set(ByVal value As Integer)
                m_ViewId = value
            End Set
        End Property

        Public Property EventTypeId() As eEventType
            Get
                Return m_EventTypeId
            End Get
            Set(ByVal value As eEventType)
                m_EventTypeId = value
            End Set
        End Property

        ''' <summary>
        ''' Values run from 0 to 4 with no gaps, and GetAvailableEventTypesTable relies on that to
        ''' keep its Num_Doc column equal to each enum value.
        ''' </summary>
        Public Enum eEventType
            Ninguno = 0
            AlCrearDocumentoNuevo = 1               'Se arroja cuando se quiere agregar un documento nuevo por código o UI
            AlSeleccionarDocumentoExistente = 2     'Se arroja cuando se quiere seleccionar un documento existente, por código o UI
            AlIntentarGuardarDocumento = 3          'Se arroja antes de grabar un documento nuevo o existente. Sencillo: antes de guardar.
            DespuesDeGuardarDocumento = 4           'Se arroja inmediatament despues de guardar un documento nuevo o existente. Sencillo: después de guardar.
        End Enum

        Public Property xBookDelegateName() As String
            Get
                Return m_xBookDelegateName
            End Get
            Set(ByVal value As String)
                m_xBookDelegateName = value
            End Set
        End Property

        ''' <summary>
        ''' There is no constant here for Id, unlike the other properties.
        ''' </summary>
        Public Class FieldName
            Public Const BookId As String = "BookId"
            Public Const ViewId As String = "ViewId"
            Public Const EventTypeId As String = "EventTypeId"
            Public Const xBookDelegateName As String = "xBookDelegateName"
            Public Const InParameters As String = "InParameters"
            Public Const OutParameters As String = "OutParameters"
        End Class

        Public Shared Function GetAvailableEventTypesTable() As DataTable
            Try

                Dim oTable As New DataTable("T_RESERVED_EVENT_TYPES")
                With oTable
                    .Columns.Add("Num_Doc", GetType(Long))

                    ' AutoIncrement uses the default seed 0 and step 1, so rows get 0, 1, 2 and so
                    ' on, in the order they are added.
                    .Columns(0).AutoIncrement = True

                    .Columns.Add("EventTypeName", GetType(String))

                    ' GetValues returns the members sorted by value. With the seed above, Ninguno
                    ' gets Num_Doc 0 and DespuesDeGuardarDocumento gets 4, matching their enum
                    ' values. A new member valued 10 would still get the next number in sequence,
                    ' 5.
                    Dim oEventTYpes = [Enum].GetValues(GetType(BookSpecialEventInfo.eEventType))

                    Dim oRow As DataRow

                    For Each oItem In oEventTYpes

                        Dim sEventTypeName = CType(oItem,
                            BookSpecialEventInfo.eEventType).ToString
                        ' NewRow fills Num_Doc from the auto-increment counter, so only the name
                        ' is set by hand.
                        oRow = .NewRow
                        oRow("EventTypeName") = sEventTypeName
                        .Rows.Add(oRow)
                    Next

                End With
                Return oTable
            Catch ex As Exception
                ' On failure the message, with the function name and the original error text, goes
                ' to the console and is then raised as a new plain Exception carrying that
                ' message.
                Dim sMsg = String.Format("Function GetAvailableEventTypesTable() " +
                    "arrojó el siguiente error: ['{0}']",
                    ex.Message)
                Console.WriteLine(sMsg)
                Throw New Exception(sMsg)
            End Try
        End Function

    End Class


End Namespace
