Imports System.Reflection

Namespace BusinessLayer
Public Class CLS_Reflection
    ''' <summary>
    ''' A new instance of the source's type (through its parameterless constructor) holding the
    ''' source's public instance fields and read/write properties. Values are copied as they are,
    ''' so reference-type members are shared with the source.
    ''' </summary>
    Public Shared Function CopyPropertyValues(ByVal Source As Object) As Object
        If Source Is Nothing Then Return Nothing
        Dim type As Type = Source.GetType()
        Dim target As Object = Activator.CreateInstance(type)
        For Each field As FieldInfo In type.GetFields(BindingFlags.Public Or BindingFlags.Instance)
            If Not field.IsInitOnly Then field.SetValue(target, field.GetValue(Source))
        Next
        For Each prop As PropertyInfo In type.GetProperties(BindingFlags.Public Or BindingFlags.Instance)
            If prop.CanRead AndAlso prop.CanWrite AndAlso prop.GetIndexParameters().Length = 0 Then
                prop.SetValue(target, prop.GetValue(Source, Nothing), Nothing)
            End If
        Next
        Return target
    End Function
End Class
End Namespace
