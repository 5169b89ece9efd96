' Holds the settings of a hierarchical tree view over a book: the book it belongs to, the tree's
' key and title, the field that links each row to its parent, the toolbar actions allowed, and the
' list of fields shown in the tree. The System.ComponentModel attributes control how a
' PropertyGrid or designer shows each property. ReadOnly(True) only blocks editing in such a grid,
' and code can still assign through the public setters. The nested FieldName class pairs each
' property with its stored column name.
Imports System.ComponentModel
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_BookTreeStructCfgInfo
    ''' <summary>
    ''' Backing store for FieldCfg. It stays Nothing until FieldCfg is first read or assigned.
    ''' </summary>
    Private m_FieldCfg As List(Of CLS_BookTreeStructFieldInfo)

    ''' <summary>
    ''' Has no ComponentModel attributes, so a PropertyGrid shows it under its own name in the
    ''' default category. Its column name is "num_doc", not "Id".
    ''' </summary>
    Public Property Id As Int32
    <DisplayNameAttribute("IdDelBook"), DesignOnlyAttribute(False),
     Bindable(True), CategoryAttribute("Data"),
     Browsable(True), DescriptionAttribute("Indica el book que tiene la caracteristica de comportarse como arbol."),
     [ReadOnly](True)>
    Public Property BookId As Int32
    <DescriptionAttribute("Indica el la clave de este árbol jerarquico."), DesignOnlyAttribute(False),
    Bindable(True), CategoryAttribute("Data"),
   Browsable(True), DisplayNameAttribute("Clave"),
   [ReadOnly](True)>
    Public Property Code As String = String.Empty

    <DisplayNameAttribute("Título"), DesignOnlyAttribute(False),
     Bindable(True), CategoryAttribute("Data"),
     Browsable(True), DescriptionAttribute("Indica el titulo que se utilizará para el árbol."),
     [ReadOnly](True)>
    Public Property Title As String = String.Empty

    ''' <summary>
    ''' Names the field whose value relates each element to its parent element. It is empty by
    ''' default.
    ''' </summary>
    <DisplayNameAttribute("CampoPadre"),
     Bindable(True), CategoryAttribute("Data"),
     Browsable(True), DescriptionAttribute("Indica el nombre del campo que se utilizará como campo padre para realizar la relacion jerarquica entre los elementos.."),
     [ReadOnly](True), DesignOnlyAttribute(False)>
    Public Property ParentFieldName As String = String.Empty

    ''' <summary>
    ''' Unlike the other Allow flags, which are ReadOnly(False), this one is read-only in the grid.
    ''' Every Allow flag defaults to True, so a fresh instance enables all actions.
    ''' </summary>
    <DisplayNameAttribute("MostrarBotonVistaPrevia"),
     Bindable(True), CategoryAttribute("Data"),
     Browsable(True), DescriptionAttribute("Indica si el botón de vista previa a la impresión deberá aparecer en el arbol."),
     [ReadOnly](True), DesignOnlyAttribute(False)>
    Public Property AllowPrintPreview As Boolean = True

    <DisplayNameAttribute("MostrarBotonExportarAExcel"),
     Bindable(True), CategoryAttribute("Data"),
     Browsable(True), DescriptionAttribute("Indica si el botón de exportar a excel deberá aparecer en la pantalla de este arbol."),
     [ReadOnly](False), DesignOnlyAttribute(False)>
    Public Property AllowExportExcel As Boolean = True

    <DisplayNameAttribute("PermitirMoverNodos"),
     Bindable(True), CategoryAttribute("Data"),
     Browsable(True), DescriptionAttribute("Indica si los usuarios tendran la posibilidad de mover los nodos del arbol."),
     [ReadOnly](False), DesignOnlyAttribute(False)>
    Public Property AllowMoveTree As Boolean = True

    <DisplayNameAttribute("PermitirNuevos"),
     Bindable(True), CategoryAttribute("Data"),
     Browsable(True), DescriptionAttribute("Indica si el usuario podrá agregar nuevos elementos al arbol."),
     [ReadOnly](False), DesignOnlyAttribute(False)>
    Public Property AllowAddNew As Boolean = True

    <DisplayNameAttribute("PermitirEditar"),
     Bindable(True), CategoryAttribute("Data"),
     Browsable(True), DescriptionAttribute("Indica si los usuarios podrán editar un elemento del árbol."),
     [ReadOnly](False), DesignOnlyAttribute(False)>
    Public Property AllowEdit As Boolean = True

    <DisplayNameAttribute("PermitirEliminar"),
     Bindable(True), CategoryAttribute("Data"),
     Browsable(True), DescriptionAttribute("Indica si los usuarios podrán eliminar un elemento del árbol."),
     [ReadOnly](False), DesignOnlyAttribute(False)>
    Public Property AllowDelete As Boolean = True


    <DisplayNameAttribute("CamposDelArbol"),
     Bindable(True), CategoryAttribute("Data"),
     Browsable(True), DescriptionAttribute("Indica los campos que se mostrarán en el arbol."),
     [ReadOnly](False), DesignOnlyAttribute(False)>
    Public Property FieldCfg As List(Of CLS_BookTreeStructFieldInfo)
        Get
            ' The list is created lazily and stored, so the getter never returns Nothing. Items
            ' that callers add to the returned list persist in this instance.
            If m_FieldCfg Is Nothing Then m_FieldCfg = New List(Of CLS_BookTreeStructFieldInfo)
            Return m_FieldCfg
        End Get
        Set(value As List(Of CLS_BookTreeStructFieldInfo))
            ' Nothing is accepted here. The next read then replaces it with a new empty list.
            m_FieldCfg = value
        End Set
    End Property
    ''' <summary>
    ''' These two have no attributes, so they appear in a grid under the default category and are
    ''' editable there.
    ''' </summary>
    Public Property BookCategoryId As Int32
    Public Property IsAccountingCatalog As Boolean

    <DisplayNameAttribute("Caracteres Cuenta"), CategoryAttribute("Data"),
    Browsable(True), [ReadOnly](False), Bindable(True), DesignOnlyAttribute(False),
    DescriptionAttribute("Indica la cantidad de caracteres o dígitos asignados para la cuenta contable.")>
    Public Property AccountCaracterNumber As Int32 = 10

    ''' <summary>
    ''' Most constants equal their property's name. Id maps to "num_doc" and AccountCaracterNumber
    ''' maps to "CaracteresCuenta", so code that maps columns must use these constants rather than
    ''' property names.
    ''' </summary>
    Public Class FieldName
        Public Const Id = "num_doc"
        Public Const BookId = "BookId"
        Public Const Code = "Code"
        Public Const Title = "Title"
        Public Const ParentFieldName = "ParentFieldName"
        Public Const AllowPrintPreview = "AllowPrintPreview"
        Public Const AllowExportExcel = "AllowExportExcel"
        Public Const AllowMoveTree = "AllowMoveTree"
        Public Const AllowAddNew = "AllowAddNew"
        Public Const AllowEdit = "AllowEdit"
        Public Const AllowDelete = "AllowDelete"
        Public Const BookCategoryId = "BookCategoryId"
        Public Const IsAccountingCatalog = "IsAccountingCatalog"
        Public Const AccountCaracterNumber = "CaracteresCuenta"
    End Class

End Class
End Namespace
