Namespace eBOOK.BusinessLayer.InternalBooks
''' <summary>
''' Base of the internal books, the books in which the system keeps its own configuration. Each one
''' also describes itself through Interfaces.IInternalBook. Their header tables are fixed tables
''' (FixedHeaderTable), registered in CONF_BLOQ under the book's name.
''' </summary>
Public MustInherit Class CLS_InternalBook
End Class
End Namespace
