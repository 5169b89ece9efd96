' Describes one field displayed in a tree: its name, description and position, plus the id of the
' tree it belongs to. CLS_BookTreeStructCfgInfo holds a list of these in FieldCfg. Every
' attributed property is read-only in a PropertyGrid. The nested FieldNames class gives each
' property's column name.
Imports System.ComponentModel
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_BookTreeStructFieldInfo
    Public Property Id As Int32

    <DisplayNameAttribute("IdDelArbol"), DesignOnlyAttribute(False),
     Bindable(True), CategoryAttribute("Data"),
     Browsable(True), DescriptionAttribute("Indica el id del arbol al cual pertenece"),
     [ReadOnly](True)>
    Public Property TreeCfgId As Int32

    <DisplayNameAttribute("Campo"), DesignOnlyAttribute(False),
     Bindable(True), CategoryAttribute("Data"),
     Browsable(True), DescriptionAttribute("Indica el nombre del campo."),
     [ReadOnly](True)>
    Public Property FieldName As String = String.Empty

    <DisplayNameAttribute("Descripción"), DesignOnlyAttribute(False),
     Bindable(True), CategoryAttribute("Data"),
     Browsable(True), DescriptionAttribute("Indica la descripción del campo."),
     [ReadOnly](True)>
    Public Property FieldDescription As String = String.Empty


    <DisplayNameAttribute("Orden"), DesignOnlyAttribute(False),
     Bindable(True), CategoryAttribute("Data"),
     Browsable(True), DescriptionAttribute("Indica el orden de este campo."),
     [ReadOnly](True)>
    Public Property Order As Int32

    ''' <summary>
    ''' Three column names differ from their property names: Id maps to "num_doc", FieldDescription
    ''' to "FieldDesc" and Order to "ColOrder".
    ''' </summary>
    Public Class FieldNames
        Public Const Id = "num_doc"
        Public Const TreeCfgId = "TreeCfgId"
        Public Const FieldName = "FieldName"
        Public Const FieldDescription = "FieldDesc"
        Public Const Order = "ColOrder"
    End Class
End Class
End Namespace
