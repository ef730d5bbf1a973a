Imports System.Reflection

Namespace BusinessLayer
Public Class CLS_Reflection

    ''' <summary>
    ''' Crea otra instancia del mismo tipo y le copia, en el orden en que se declaran, las
    ''' propiedades públicas que se pueden leer y escribir.
    ''' </summary>
    Public Shared Function CopyPropertyValues(ByVal Source As Object) As Object
        Dim Target As Object = Activator.CreateInstance(Source.GetType())
        For Each Prop As PropertyInfo In Source.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
            If Prop.CanRead AndAlso Prop.CanWrite AndAlso Prop.GetIndexParameters().Length = 0 Then
                Prop.SetValue(Target, Prop.GetValue(Source, Nothing), Nothing)
            End If
        Next
        Return Target
    End Function

End Class
End Namespace
