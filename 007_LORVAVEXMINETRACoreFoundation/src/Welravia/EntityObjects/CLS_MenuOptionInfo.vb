Namespace Welravia.EntityObjects
    Public Class CLS_MenuOptionInfo
        ''' <summary>
        ''' ProgramCode is left as Nothing here, so of the two only Clave is safe to use without a
        ''' null check.
        ''' </summary>
        Public Sub New()
            Clave = String.Empty
        End Sub
        Public Property Id() As Integer
        Public Property MenuId() As Integer
        Public Property ItemType() As Integer
        Public Property FileFullPath() As String = String.Empty
        Public Property ShortDescription() As String = String.Empty  'Descripcion corta a mostrar en arbol del menu-opciones
        Public Property LongDescription() As String = String.Empty
        Public Property Parameters() As String = String.Empty
        Public Property Icon() As Byte()
        ''' <summary>
        ''' The three dates default to the current date at midnight when the object is built, not to
        ''' when a row is saved.
        ''' </summary>
        Public Property CreationDate() As DateTime = Today()
        Public Property ModificationDate() As Date = Today()
        ''' <summary>
        ''' Icon and FileData start as Nothing; only the string properties default to empty.
        ''' </summary>
        Public Property CreationUser() As String = String.Empty
        Public Property ModificationUser() As String = String.Empty
        Public Property FileDate() As Date = Today()
        Public Property FileSize() As Integer
        Public Property FileData() As Byte()
        Public Property UrlDocumentation() As String = String.Empty
        'Agregado el 2020-03-08 para identificar a las opciones de menú con el programa, módulo o contenedor correcto, sustituirá lo que hoy se identifica por id.
        Public Property ProgramCode As String
        Public Property Clave As String


        Public Class FieldName
            Public Const Id As String = "Id"
            Public Const MenuId As String = "IdPadre01"
            ''' <summary>
            ''' The ItemType property maps to this column; the names differ.
            ''' </summary>
            Public Const TypeId As String = "Tipo01"
            Public Const ShortDescription As String = "DescCt01"
            Public Const LongDescription As String = "DescLg01"
            Public Const Parameters As String = "Param01"
            Public Const UrlDocumentation As String = "UrlDocumentation" 'Campo quee guarda la dirección de donde se obtendrá la documentación.
            Public Const FileFullPath As String = "archivo01"
            Public Const ProgramCode As String = "ProgramCode"
            Public Const Clave As String = "Clave01"
        End Class
    End Class
End Namespace
