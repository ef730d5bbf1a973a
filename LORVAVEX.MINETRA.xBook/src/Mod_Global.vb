''' <summary>
''' Estado compartido del plug-in: la configuración del sistema que Funcion_Avanzada_ toma de
''' [GLOBAL].CONFIG en cada llamada.
''' </summary>
Friend Module Mod_Global

    Public gConfig As LORVAVEX.EVRERA.BusinessLayer.CLS_Config99

End Module
