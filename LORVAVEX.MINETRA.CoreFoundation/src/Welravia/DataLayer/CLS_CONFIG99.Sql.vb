Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects

Namespace Welravia.DataLayer
    Partial Public Class CLS_CONFIG99

        ''' <summary>
        ''' Valor con el que se comparan las columnas BIT al leerlas.
        ''' </summary>
        Private Const SI As Boolean = True

        ''' <summary>
        ''' Región y tema que se guardan cuando la configuración no trae uno.
        ''' </summary>
        Private NotInheritable Class CommonResources
            ''' <summary>
            ''' Update saves this when CultureFormat is empty or Nothing. Insert writes the culture
            ''' as given, so an inserted row keeps an empty culture until the next Update.
            ''' </summary>
            Public Const eStruDefaultRegion As String = "es-MX"
            ''' <summary>
            ''' Both Insert and Update use this whenever Theme is empty or Nothing.
            ''' </summary>
            Public Const eStruDefaultTheme As String = "DevExpress Style"
        End Class

        ''' <summary>
        ''' Tabla, columnas (las de CLS_WelraviaConfigurationInfo.FieldName), parámetros y sentencias
        ''' de la configuración. La fila general es la que no tiene usuario; las de usuario llevan
        ''' su nombre en UserName.
        ''' </summary>
        Private NotInheritable Class Sql
            ''' <summary>
            ''' Every statement below builds this name into its text, so changing it here changes
            ''' all reads and writes.
            ''' </summary>
            Public Const TABLE As String = "Welravia_Configuration"
            ''' <summary>
            ''' ISNULL turns a null UserName into '', so both null and empty names match the general
            ''' row and any row with a user name is left out. The leading space lets the filter
            ''' follow the table name directly.
            ''' </summary>
            Private Const GENERAL As String = " WHERE ISNULL(UserName, '') = ''"

            ''' <summary>
            ''' Every select orders by this column, so when several general rows exist, the readers
            ''' take the one with the lowest Id as Rows(0). INSERT matches this column to
            ''' SCOPE_IDENTITY, and UPDATE matches it to the Id formatted into {4}.
            ''' </summary>
            Public Const CONFIG_ID As String = CLS_WelraviaConfigurationInfo.FieldName.Id
            ''' <summary>
            ''' GetConfig reads each DataRow by these same names, and the parameter names below are
            ''' built from them. Renaming a field therefore changes reads, statements and parameters
            ''' together.
            ''' </summary>
            Public Const CLIENTNAME As String = CLS_WelraviaConfigurationInfo.FieldName.ClientName
            Public Const CLIENTADDRESS As String = CLS_WelraviaConfigurationInfo.FieldName.ClientAddress
            Public Const RAZONSOCIAL As String = CLS_WelraviaConfigurationInfo.FieldName.CompanyName
            Public Const IMAGENAME As String = CLS_WelraviaConfigurationInfo.FieldName.ImageName
            Public Const IMAGE As String = CLS_WelraviaConfigurationInfo.FieldName.ImageBytes
            Public Const SMTPSERVER As String = CLS_WelraviaConfigurationInfo.FieldName.SmtpServer
            Public Const SMTPPORT As String = CLS_WelraviaConfigurationInfo.FieldName.SmtpPort
            Public Const SMTPLOGIN As String = CLS_WelraviaConfigurationInfo.FieldName.SmtpLogin
            Public Const SMTPPASS As String = CLS_WelraviaConfigurationInfo.FieldName.SmtpPassword
            Public Const SMTPSSL As String = CLS_WelraviaConfigurationInfo.FieldName.SmtpSSL
            Public Const ADMINISTRATOR_EMAIL As String = CLS_WelraviaConfigurationInfo.FieldName.AdminEmail
            Public Const BACKUP_NOTIFICATION As String = CLS_WelraviaConfigurationInfo.FieldName.BackupNotification
            Public Const BACKUP_NOTIFICATION_DAYS As String = CLS_WelraviaConfigurationInfo.FieldName.BackupDays
            Public Const BACKUP_DIRECTORY As String = CLS_WelraviaConfigurationInfo.FieldName.BackupDirectory
            Public Const BACKUP_FRECUENCY As String = CLS_WelraviaConfigurationInfo.FieldName.BackupFrecuency
            Public Const LOGO_FILENAME As String = CLS_WelraviaConfigurationInfo.FieldName.LogoFileName
            Public Const LOGO_DATA As String = CLS_WelraviaConfigurationInfo.FieldName.LogoFileData
            Public Const IS_PROXY As String = CLS_WelraviaConfigurationInfo.FieldName.IsProxy
            Public Const PROXY_SERVER As String = CLS_WelraviaConfigurationInfo.FieldName.ProxyServer
            Public Const PROXY_PORT As String = CLS_WelraviaConfigurationInfo.FieldName.ProxyPort
            Public Const PROXY_DOMAIN As String = CLS_WelraviaConfigurationInfo.FieldName.ProxyDomain
            Public Const PROXY_LOGIN As String = CLS_WelraviaConfigurationInfo.FieldName.ProxyLogin
            Public Const PROXY_PASS As String = CLS_WelraviaConfigurationInfo.FieldName.ProxyPassword
            Public Const IS_TRAINING As String = CLS_WelraviaConfigurationInfo.FieldName.IsTraining
            Public Const LAST_PRODUCTION_PROJECT_ID As String = CLS_WelraviaConfigurationInfo.FieldName.LastProductionProjectId
            ''' <summary>
            ''' SELECT_OPTION_TYPE reads this start option and UPDATE_OPTION_TYPE switches it
            ''' between 0 and 1.
            ''' </summary>
            Public Const OPTION_TYPE_NAME As String = CLS_WelraviaConfigurationInfo.FieldName.OptionTypeId
            ''' <summary>
            ''' Separates the general row, whose name is null or empty, from per-user rows.
            ''' SELECT_WHERE filters on this column when GetConfig gets a user name.
            ''' </summary>
            Public Const USER_NAME As String = CLS_WelraviaConfigurationInfo.FieldName.UserName
            Public Const CULTURE_FORMAT As String = CLS_WelraviaConfigurationInfo.FieldName.CultureFormat
            ''' <summary>
            ''' This is the only column named by a literal. Reads check that it exists before using
            ''' it, but COLUMNS and ASSIGNMENTS always include it, so every write needs the column
            ''' in the table.
            ''' </summary>
            Public Const THEME As String = "Theme"
            ''' <summary>
            ''' Neither retention column is in COLUMNS or ASSIGNMENTS. They are written only through
            ''' the HAY_ fragments, and only when the value is 0 or more.
            ''' </summary>
            Public Const BITACORADAYS As String = CLS_WelraviaConfigurationInfo.FieldName.BitacoraDays
            Public Const BITACORASTORAGE As String = CLS_WelraviaConfigurationInfo.FieldName.BitacoraStorage

            Public Const PARAMETER_CLIENTNAME As String = "@" & CLIENTNAME
            Public Const PARAMETER_CLIENTADDRESS As String = "@" & CLIENTADDRESS
            Public Const PARAMETER_RAZONSOCIAL As String = "@" & RAZONSOCIAL
            Public Const PARAMETER_IMAGENAME As String = "@" & IMAGENAME
            Public Const PARAMETER_IMAGE As String = "@" & IMAGE
            Public Const PARAMETER_SMTPSERVER As String = "@" & SMTPSERVER
            Public Const PARAMETER_SMTPPORT As String = "@" & SMTPPORT
            Public Const PARAMETER_SMTPLOGIN As String = "@" & SMTPLOGIN
            Public Const PARAMETER_SMTPPASS As String = "@" & SMTPPASS
            Public Const PARAMETER_SMTPSSL As String = "@" & SMTPSSL
            Public Const PARAMETER_ADMINISTRATOR_EMAIL As String = "@" & ADMINISTRATOR_EMAIL
            Public Const PARAMETER_BACKUP_NOTIFICATION As String = "@" & BACKUP_NOTIFICATION
            Public Const PARAMETER_BACKUP_NOTIFICATION_DAYS As String = "@" & BACKUP_NOTIFICATION_DAYS
            Public Const PARAMETER_BACKUP_DIRECTORY As String = "@" & BACKUP_DIRECTORY
            Public Const PARAMETER_BACKUP_FRECUENCY As String = "@" & BACKUP_FRECUENCY
            ''' <summary>
            ''' {0}: la columna del logo (LOGO_FILENAME o LOGO_DATA).
            ''' </summary>
            Public Const PARAMETER_LOGO2 As String = "@{0}"
            ''' <summary>
            ''' This gives the same text as String.Format(PARAMETER_LOGO2, LOGO_DATA). HAY_LOGO uses
            ''' this constant, while Insert and Update use PARAMETER_LOGO2, so both must keep
            ''' producing one name.
            ''' </summary>
            Public Const PARAMETER_LOGO As String = "@" & LOGO_DATA
            Public Const PARAMETER_IS_PROXY As String = "@" & IS_PROXY
            Public Const PARAMETER_PROXY_SERVER As String = "@" & PROXY_SERVER
            Public Const PARAMETER_PROXY_PORT As String = "@" & PROXY_PORT
            Public Const PARAMETER_PROXY_DOMAIN As String = "@" & PROXY_DOMAIN
            Public Const PARAMETER_PROXY_LOGIN As String = "@" & PROXY_LOGIN
            Public Const PARAMETER_PROXY_PASS As String = "@" & PROXY_PASS
            Public Const PARAMETER_IS_TRAINING As String = "@" & IS_TRAINING
            Public Const PARAMETER_LAST_PRODUCTION_PROJECT_ID As String = "@" & LAST_PRODUCTION_PROJECT_ID
            Public Const PARAMETER_OPTION_TYPE As String = "@" & OPTION_TYPE_NAME
            Public Const PARAMETER_USER_NAME As String = "@" & USER_NAME
            Public Const PARAMETER_CULTURE_FORMAT As String = "@" & CULTURE_FORMAT
            Public Const PARAMETER_THEME As String = "@" & THEME
            Public Const PARAMETER_BITACORADAYS As String = "@" & BITACORADAYS
            Public Const PARAMETER_BITACORASTORAGE As String = "@" & BITACORASTORAGE

            ''' <summary>
            ''' {0}: las columnas (GET_CONFIG). SELECT_WHERE añade {1} = '{2}'.
            ''' </summary>
            Public Const GET_CONFIG As String = "*"
            ''' <summary>
            ''' The brackets let the keyword SELECT serve as a name. With GET_CONFIG as {0}, the
            ''' query returns every column of the general rows, and callers read only Rows(0).
            ''' </summary>
            Public Const [SELECT] As String = "SELECT {0} FROM " & TABLE & GENERAL & " ORDER BY " & CONFIG_ID
            ''' <summary>
            ''' This has no general filter, so only rows whose {1} equals {2} come back. {2} sits
            ''' inside quotes as text, so any quote in the value must be doubled first, as GetConfig
            ''' does.
            ''' </summary>
            Public Const SELECT_WHERE As String = "SELECT {0} FROM " & TABLE & " WHERE {1} = '{2}' ORDER BY " & CONFIG_ID
            ''' <summary>
            ''' This is the same query as SELECT_IMAGE_DATA2 formatted with IMAGE.
            ''' </summary>
            Public Const SELECT_IMAGE_DATA As String = "SELECT " & IMAGE & " FROM " & TABLE & GENERAL & " ORDER BY " & CONFIG_ID
            ''' <summary>
            ''' {0}: la columna binaria que se lee.
            ''' </summary>
            Public Const SELECT_IMAGE_DATA2 As String = "SELECT {0} FROM " & TABLE & GENERAL & " ORDER BY " & CONFIG_ID
            ''' <summary>
            ''' TOP 1 with the ascending order picks the lowest-Id general row. GetOptionType runs
            ''' this as a scalar, and UPDATE_OPTION_TYPE appends it so the same call returns the new
            ''' value.
            ''' </summary>
            Public Const SELECT_OPTION_TYPE As String = "SELECT TOP 1 " & OPTION_TYPE_NAME & " FROM " & TABLE & GENERAL & " ORDER BY " & CONFIG_ID
            ''' <summary>
            ''' Cambia la opción de inicio de la fila general (0 a 1 y 1 a 0) y devuelve la nueva.
            ''' </summary>
            Public Const UPDATE_OPTION_TYPE As String = "UPDATE " & TABLE & " SET " & OPTION_TYPE_NAME & " = 1 - ISNULL(" & OPTION_TYPE_NAME & ", 0)" & GENERAL & "; " & SELECT_OPTION_TYPE
            ''' <summary>
            ''' {0}: el Id del último proyecto de producción.
            ''' </summary>
            Public Const UPDATE_TRAINING_RPOJECT As String = "UPDATE " & TABLE & " SET " & LAST_PRODUCTION_PROJECT_ID & " = {0}"

            ''' <summary>
            ''' Asignaciones de las columnas que se escriben sólo cuando traen valor.
            ''' </summary>
            Public Const HAY_IMAGEN As String = ", " & IMAGE & " = " & PARAMETER_IMAGE
            ''' <summary>
            ''' Each fragment starts with ", " so it can follow the previous assignment, and an
            ''' empty string in its place still leaves valid SQL. With only an image, INSERT's
            ''' second statement sets the client name to itself, then the image to its parameter.
            ''' </summary>
            Public Const HAY_LOGO As String = ", " & LOGO_DATA & " = " & PARAMETER_LOGO
            Public Const HAY_BITACORADAYS As String = ", " & BITACORADAYS & " = " & PARAMETER_BITACORADAYS
            Public Const HAY_BITACORASTORAGE As String = ", " & BITACORASTORAGE & " = " & PARAMETER_BITACORASTORAGE

            Private Const COLUMNS As String = CLIENTNAME & ", " & CLIENTADDRESS & ", " & RAZONSOCIAL & ", " & IMAGENAME & ", " & SMTPSERVER & ", " & SMTPPORT & ", " &
                SMTPLOGIN & ", " & SMTPPASS & ", " & ADMINISTRATOR_EMAIL & ", " & BACKUP_NOTIFICATION & ", " & BACKUP_NOTIFICATION_DAYS & ", " & BACKUP_DIRECTORY & ", " &
                BACKUP_FRECUENCY & ", " & SMTPSSL & ", " & LOGO_FILENAME & ", " & IS_PROXY & ", " & PROXY_SERVER & ", " & PROXY_PORT & ", " & PROXY_DOMAIN & ", " &
                PROXY_LOGIN & ", " & PROXY_PASS & ", " & IS_TRAINING & ", " & LAST_PRODUCTION_PROJECT_ID & ", " & OPTION_TYPE_NAME & ", " & USER_NAME & ", " &
                CULTURE_FORMAT & ", " & THEME
            ''' <summary>
            ''' Update sets all of these on every call, so each named parameter must be added each
            ''' time. "@" plus LOGO_FILENAME equals PARAMETER_LOGO2 formatted with it. The Id,
            ''' image, logo data and retention columns are left out.
            ''' </summary>
            Private Const ASSIGNMENTS As String = CLIENTNAME & " = " & PARAMETER_CLIENTNAME & ", " & CLIENTADDRESS & " = " & PARAMETER_CLIENTADDRESS & ", " &
                RAZONSOCIAL & " = " & PARAMETER_RAZONSOCIAL & ", " & IMAGENAME & " = " & PARAMETER_IMAGENAME & ", " & SMTPSERVER & " = " & PARAMETER_SMTPSERVER & ", " &
                SMTPPORT & " = " & PARAMETER_SMTPPORT & ", " & SMTPLOGIN & " = " & PARAMETER_SMTPLOGIN & ", " & SMTPPASS & " = " & PARAMETER_SMTPPASS & ", " &
                ADMINISTRATOR_EMAIL & " = " & PARAMETER_ADMINISTRATOR_EMAIL & ", " & BACKUP_NOTIFICATION & " = " & PARAMETER_BACKUP_NOTIFICATION & ", " &
                BACKUP_NOTIFICATION_DAYS & " = " & PARAMETER_BACKUP_NOTIFICATION_DAYS & ", " & BACKUP_DIRECTORY & " = " & PARAMETER_BACKUP_DIRECTORY & ", " &
                BACKUP_FRECUENCY & " = " & PARAMETER_BACKUP_FRECUENCY & ", " & SMTPSSL & " = " & PARAMETER_SMTPSSL & ", " & LOGO_FILENAME & " = @" & LOGO_FILENAME & ", " &
                IS_PROXY & " = " & PARAMETER_IS_PROXY & ", " & PROXY_SERVER & " = " & PARAMETER_PROXY_SERVER & ", " & PROXY_PORT & " = " & PARAMETER_PROXY_PORT & ", " &
                PROXY_DOMAIN & " = " & PARAMETER_PROXY_DOMAIN & ", " & PROXY_LOGIN & " = " & PARAMETER_PROXY_LOGIN & ", " & PROXY_PASS & " = " & PARAMETER_PROXY_PASS & ", " &
                IS_TRAINING & " = " & PARAMETER_IS_TRAINING & ", " & LAST_PRODUCTION_PROJECT_ID & " = " & PARAMETER_LAST_PRODUCTION_PROJECT_ID & ", " &
                OPTION_TYPE_NAME & " = " & PARAMETER_OPTION_TYPE & ", " & USER_NAME & " = " & PARAMETER_USER_NAME & ", " & CULTURE_FORMAT & " = " & PARAMETER_CULTURE_FORMAT & ", " &
                THEME & " = " & PARAMETER_THEME

            ''' <summary>
            ''' {0} a {3}: HAY_IMAGEN, HAY_LOGO, HAY_BITACORADAYS y HAY_BITACORASTORAGE o vacío. Inserta
            ''' la fila y le asigna en seguida esas columnas; {4} a {7} no se usan.
            ''' </summary>
            Public Shared ReadOnly INSERT As String = "INSERT INTO " & TABLE & " (" & COLUMNS & ") VALUES (@" & COLUMNS.Replace(", ", ", @") & "); " &
                "UPDATE " & TABLE & " SET " & CLIENTNAME & " = " & CLIENTNAME & "{0}{1}{2}{3} WHERE " & CONFIG_ID & " = SCOPE_IDENTITY()"
            ''' <summary>
            ''' {0} a {3} como en INSERT; {4}: el Id de la fila.
            ''' </summary>
            Public Const UPDATE As String = "UPDATE " & TABLE & " SET " & ASSIGNMENTS & "{0}{1}{2}{3} WHERE " & CONFIG_ID & " = {4}"
        End Class

    End Class
End Namespace
