Namespace Welravia.EntityObjects
    Public Class CLS_OptionTypeInfo

        Public Property Id() As Integer
        Public Property OptionType() As String = String.Empty
        Public Property Path() As String = String.Empty
        Public Property Icon() As String = String.Empty

        Public Class FieldName
            Public Const Id As String = "Id"
            Public Const Name As String = "tipo02"
            Public Const Path As String = "ruta02"
            Public Const IconPath As String = "icon02"
        End Class
        'Lista de Tipos de opciones de menú para Minetra 5 en el mismo orden del campo.
        Public Enum eMinetraElement
            None
            Book
            Vista
            Reporte
            CuboDeDatos
            Subconjunto
            Integrador
            Procedimiento
            ListaDeTareas
            Dashboard
            IntegradorV2
            ControlCalendario
            DLL
            ' Elemento sin definir: el primer valor (None), para los registros sin tipo de opción.
            IndefinidoFirstValue = None
        End Enum
    End Class
End Namespace
