' Holds the settings of one dashboard question filter: its id and name, the prompt text, the data
' type, table and field it works on, the comparison operator and default value, the report, help
' and environment-variable numbers, and flags for required, read-only, parent filter and multiple
' help. The nested class supplies matching string constants. There is no logic beyond the
' constructor, and callers fill every property directly.
Namespace eBook.EntityObjects.InternalBooks


    Public Class CLS_DashboardQuestionInfo

        ''' <summary>
        ''' Each constant's value is a string key tied to one stored value. FilterPrompt has no
        ''' constant of its own here.
        ''' </summary>
        Public Class FieldsNames
            Public Const Id As String = "ID"
            Public Const FilterNAme As String = "VARIABLE"
            Public Const Description As String = "DESCRIPCION"
            Public Const FieldType As String = "TIPO_DATO"
            Public Const FieldTable As String = "TABLADATO"
            Public Const FieldName As String = "CAMPO"
            Public Const [Operator] As String = "COMPARATIVO"
            Public Const DefaultValue As String = "DEFVALUE"
            Public Const ReportId As String = "ID_CONF"
            Public Const HelpId As String = "HELPID"
            Public Const EnviromentVariable As String = "ENVIRONMENTVARIABLE"
            Public Const Obligatorio As String = "Obligatorio"
            Public Const SoloLectura As String = "SoloLectura"
            Public Const FiltroPadre As String = "FiltroPadre"
            Public Const AyudaMultiple As String = "AyudaMultiple"
        End Class

        ''' <summary>
        ''' Only FiltroPadre is set to String.Empty. The other string properties start as Nothing,
        ''' and the numbers and flags start at 0 and False.
        ''' </summary>
        Public Sub New()
            Me.FiltroPadre = String.Empty
        End Sub

        Public Property Id As Integer
        Public Property FilterName As String
        Public Property FilterPrompt As String
        Public Property FieldType As String
        Public Property FieldTable As String
        Public Property FieldName As String
        Public Property CompareOperator As String
        Public Property DefaultValue As String
        Public Property ReportId As Integer
        Public Property HelpId As Integer
        Public Property EnvironmentVariable As Integer
        Public Property SoloLectura As Boolean
        Public Property Obligatorio As Boolean
        ''' <summary>
        ''' Because the constructor sets it, this is an empty string rather than Nothing when no
        ''' parent filter is assigned.
        ''' </summary>
        Public Property FiltroPadre As String
        Public Property AyudaMultiple As Boolean
    End Class
End Namespace
