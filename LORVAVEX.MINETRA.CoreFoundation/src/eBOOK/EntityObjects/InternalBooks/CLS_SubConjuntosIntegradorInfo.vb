' Represents one link between an integrator id and a subconjunto id, carrying the subconjunto's
' name, as properties whose ComponentModel attributes steer how bound controls show them.
Imports System.ComponentModel

Namespace eBook.EntityObjects.InternalBooks
    Public Class CLS_SubConjuntosIntegradorInfo

        Public Class FieldName
            ''' <summary>
            ''' The Id key here is lower-case num_doc, unlike NUM_DOC in CLS_SemaphoreConfigInfo.
            ''' </summary>
            Public Const Id As String = "num_doc"
			Public Const IntegradorId As String = "IntegradorId"
			Public Const SubconjuntoId As String = "SubconjuntoId"
            Public Const SubconjuntoName As String = "SubconjuntoName"
		End Class

        <[ReadOnly](True)> _
        <Bindable(True)> _
        <Browsable(False)> _
        <DesignOnly(False)> _
        <Description("Indica el...")> _
        <Category("Datos")> Property Id As Integer

        <[ReadOnly](True)> _
        <Bindable(True)> _
        <Browsable(True)> _
        <DesignOnly(False)> _
        <Description("Indica el...")> _
        <Category("Datos")> Property IntegradorId As Integer
        <[ReadOnly](True)> _
        <Bindable(True)> _
        <Browsable(False)> _
        <DesignOnly(False)> _
        <Description("Indica el...")> _
        <Category("Datos")> Property SubconjuntoId As Integer

        ''' <summary>
        ''' Only IntegradorId and this name are Browsable, so a property grid hides Id and
        ''' SubconjuntoId and labels this one SubConjunto.
        ''' </summary>
        <[ReadOnly](True)> _
        <Bindable(True)> _
        <Browsable(True)> _
        <DesignOnly(False)> _
        <DisplayName("SubConjunto")> _
        <Description("Indica el...")> _
        <Category("Datos")> Property SubconjuntoName As String


    End Class
End Namespace
