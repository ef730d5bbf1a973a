''' <summary>
''' Niveles de autorización del usuario en sesión (CLS_ELEMENTO.Nivel): el nivel uno puede guardar
''' fuera de los límites sin pedir otra autorización.
''' </summary>
Friend Enum NivelUsuarioAutorizacion
    Nivel_Uno_Residencia = 1
End Enum
