'------------------------------------------------------------------------------
' Recursos del proyecto. Logo es una imagen en blanco que ocupa el lugar del logotipo que falta
' (My Project/Logo.png, recurso incrustado).
'------------------------------------------------------------------------------

Option Strict On
Option Explicit On

Namespace My.Resources

    Friend Module Resources

        Friend ReadOnly Property Logo() As Global.System.Drawing.Bitmap
            Get
                Return New Global.System.Drawing.Bitmap(GetType(Resources).Assembly.GetManifestResourceStream("Logo.png"))
            End Get
        End Property
    End Module
End Namespace
