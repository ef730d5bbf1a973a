Namespace eBook.EntityObjects.DefaultBooks

    ''' <summary>
    ''' Clase que representa la informacion de un contacto o usario del catalogo de contactos de la empresa
    ''' del cliente
    ''' </summary>
    ''' <remarks>
    ''' Los datos que se almancenan para cada contacto, pertenecen a la sesión una vez que un contacto entro con 
    ''' sus datos de acceso
    ''' </remarks>
    Public Class CLS_ContactUserInfo

#Region "Propeiedades"

        ''' <summary>
        ''' Column names in the data source, one per property, with the same spelling except for Id.
        ''' </summary>
        Public Class FieldName


            ''' <summary>
            ''' Id reads from num_doc in lower case, while the other records use NUM_DOC. Whether
            ''' these match depends on how the data source handles case.
            ''' </summary>
            Public Const Id As String = "num_doc"
            Public Const ClientId As String = "ClientId"
            Public Const IsActive As String = "IsActive"
            Public Const IsWhoDecides As String = "IsWhoDecides"
            Public Const City As String = "City"
            Public Const District As String = "District"
            Public Const Email As String = "Email"
            Public Const Extension As String = "Extension"
            Public Const Fax As String = "Fax"
            Public Const FaxExtension As String = "FaxExtension"
            Public Const Name As String = "Name"
            Public Const Password As String = "Password"
            Public Const Position As String = "Position"
            Public Const PostCode As String = "PostCode"
            Public Const StateId As String = "StateId"
            Public Const Street As String = "Street"
            Public Const Telephone As String = "Telephone"
            Public Const Telephone2 As String = "Telephone2"
            Public Const UserName As String = "UserName"
            Public Const DirectoryCode As String = "DirectoryCode"
            Public Const Empresa As String = "Empresa"
            Public Const Notas As String = "Notas"
            Public Const AdminUser As String = "AdminUser"
            Public Const ClaveCliente As String = "ClaveCliente"
            Public Const EnvioAutomatico As String = "EnvioAutomatico"

        End Class

        Public Property Id As Integer

        ''' <summary>
        ''' Id del cliente al que pertenece
        ''' </summary>
        ''' <remarks>
        ''' Este se no maneja, asi que su forma de uso es la siguente:
        ''' Este se crea en una etapa inicial dodne no existen otros usuarios y clientes
        ''' se crea el Cliente y de paso creara el usuario administrador en respuesta obtendremos
        ''' el Id de ese cliente, por lo que este parametro de ClientId, se obtiene en esa etapa
        ''' Este valor luego se propaga a los usuarios que se estan creando, por lo que tambien
        ''' sirve como reverencia, relacion, vinculo
        ''' Entonces puede decirse que este valor no se usa
        ''' </remarks>
        Public Property ClientId As Integer

        ''' <summary>
        ''' Indica si el ususrio actualmente esta activo
        ''' </summary>
        ''' <remarks>
        ''' se usa para deshabilitar a un usaurio, 
        ''' </remarks>
        Public Property IsActive As Boolean

        ''' <summary>
        ''' Indicaque el usuarion es "Quien Decide", es decir, es quien toma las decisiones
        ''' final y puede mandar mensajes sin revision de alguien mas
        ''' </summary>
        ''' <remarks>
        ''' Los usaurios que no son "QuienDecide" solo pueden proponer ideas y modificaciones
        ''' pero quien las aprueba es uno de "Quien Decide"
        ''' </remarks>
        Public Property IsWhoDecides As Boolean


        ''' <summary>
        ''' Ciudad donde se encuentra el contacto
        ''' </summary>
        ''' <remarks>
        ''' En eBook se usaba mas una clave, la cual se definia en un catalogo con mas informacion,
        ''' aqui solo se considera como dato meramente de consulta
        ''' </remarks>
        Public Property City As String = String.Empty

        ''' <summary>
        ''' Strings default to String.Empty, so reads do not return Nothing unless it is assigned.
        ''' DirectoryCode, Empresa and Notas are the exceptions and start as Nothing.
        ''' </summary>
        Public Property District As String = String.Empty

        ''' <summary>
        ''' Correo electronicio del contacto
        ''' </summary>
        ''' <remarks>
        ''' Algunos correos electronicos se definien en una lista de correos
        ''' para ser usados amsivamente, aqui es solo el dato correspondiendo al contacto
        ''' </remarks>
        Public Property Email As String = String.Empty


        ''' <summary>
        ''' This is an Integer, unlike FaxExtension which is a String, so an unset extension reads
        ''' as 0, not empty.
        ''' </summary>
        Public Property Extension As Integer

        Public Property Fax As String = String.Empty

        Public Property FaxExtension As String = String.Empty

        ''' <summary>
        ''' Es el nombre del contacto
        ''' </summary>
        Public Property Name As String = String.Empty


        Public Property Password As String = String.Empty

        Public Property Position As String = String.Empty


        ''' <summary>
        ''' Kept as a string, so leading zeros in a postal code are preserved.
        ''' </summary>
        Public Property PostCode As String = String.Empty


        ''' <summary>
        ''' Defaults to 0 until a state is set.
        ''' </summary>
        Public Property StateId As Integer


        Public Property Street As String = String.Empty


        Public Property Telephone As String = String.Empty


        Public Property Telephone2 As String = String.Empty

        Public Property UserName As String = String.Empty


        ''' <summary>
        ''' Has no default, so it is Nothing until set, unlike the neighbouring string fields.
        ''' </summary>
        Public Property DirectoryCode As String

        ''' <summary>
        ''' Empresa donde trabaja el contacto
        ''' </summary>
        ''' <remarks>
        ''' A la empresa donde se encuentra laborando el contacto
        ''' </remarks>
        Public Property Empresa As String


        ''' <summary>
        ''' Also starts as Nothing, so check it before calling string methods on it.
        ''' </summary>
        Public Property Notas As String

        ''' <summary>
        ''' Valor numerico que designa al usaurio como Administrador
        ''' Este valor no debiera ser bool,
        ''' quizas puede ser un mumero que especifique el tipo de usuario administrador
        ''' que esl
        ''' con eso, se pueden dar permisos muy especificos a areas en particualr
        ''' </summary>
        ''' <remarks>
        ''' Este dato se usaba con valores cero y uno
        ''' 0 - no es administrador
        ''' 1 - es administrador
        ''' </remarks>
        Public Property AdminUser As Integer

        ''' <summary>
        ''' This is a string key, separate from the integer ClientId.
        ''' </summary>
        Public Property ClaveCliente As String = String.Empty

        ''' <summary>
        ''' Defaults to False, so automatic sending stays off unless the record sets it.
        ''' </summary>
        Public Property EnvioAutomatico As Boolean = False


#End Region

    End Class

End Namespace
