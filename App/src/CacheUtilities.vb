''' <summary>
''' Holds a single public Integer shared across the whole program.
''' </summary>
Module CacheUtilities

    ''' <summary>
    ''' Defaults to zero until assigned; nothing here validates it.
    ''' </summary>
    Public MaxEntries As Integer

End Module
