' Describes one variable of a named module: its name, description, data type, creation date and
' input/output mode. The component-model attributes control how a property grid shows each
' property, giving Spanish display names and help text, grouping them into categories, and leaving
' every one visible and editable. The nested FieldName class pairs each property with an
' upper-case column name.
Imports System.ComponentModel

Namespace Welravia.EntityObjects
    Public Class CLS_ModuleVariablesInfo
        <Bindable(False), [ReadOnly](False), Category("Datos"), Description("Indica el nombre del modulo de minetra."), DesignOnly(False), DisplayName("Nombre del Modulo"), Browsable(True)>
        Public Property ModuleName As String
        <DisplayName("Nombre de Variable"), Description("Indica el nombre de la variable para minetra."), [ReadOnly](False), Browsable(True), DesignOnly(False), Bindable(False), Category("Datos")>
        Public Property VariableName As String
        <Bindable(False), [ReadOnly](False), Browsable(True), DesignOnly(False), Category("Datos"), DisplayName("Descripcion"), Description("Indica la descripcion de la variable.")>
        Public Property Description As String
        <Description("Indica el tipo de dato de la variable de minetra."), Browsable(True), DisplayName("Tipo de dato"), [ReadOnly](False), Category("Datos"), Bindable(False), DesignOnly(False)>
        Public Property Type As String
        ''' <summary>
        ''' CreateDate is the only property in category "Fecha", so a categorized grid shows it in a
        ''' group of its own.
        ''' </summary>
        <Browsable(True), Description("indica la fecha de creacion del regitro."), DisplayName("Fecha de creacion"), [ReadOnly](False), Category("Fecha"), Bindable(False), DesignOnly(False)>
        Public Property CreateDate As DateTime
        <Browsable(True), Description("Indica si l a variable es de entrada o salida"), DesignOnly(False), Category("Datos"), [ReadOnly](False), Bindable(False), DisplayName("Modalidad")>
        Public Property Mode As String

        ''' <summary>
        ''' There is one constant per property, so a new property needs a matching constant added
        ''' here.
        ''' </summary>
        Public Class FieldName
            Public Const ModuleName As String = "MODULE_NAME"
            Public Const VariableName As String = "VAR_NAME"
            Public Const Description As String = "VAR_DESC"
            Public Const Type As String = "VAR_TYPE"
            Public Const CreateDate As String = "CREATE_DATE"
            Public Const Mode As String = "VAR_MODE"
        End Class
    End Class
End Namespace
