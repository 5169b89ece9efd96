Imports System.Data.SqlClient

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The books that the external assemblies of the satellite products install (book
''' AppExtAssemblyBookConfig): program code, assembly and book.
''' </summary>
Public Class CLS_AppExtAssemblyBookConfig
    Inherits CLS_InternalBook

    Public Const m_BookName As String = "AppExtAssemblyBookConfig"
    Public Const COLUMN_PROGRAM As String = "ProgramCode"

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Libros de los ensamblados externos"
        End Get
    End Property

    Public Overrides ReadOnly Property Version As String
        Get
            Return "1.0.0"
        End Get
    End Property

    Public Overrides ReadOnly Property FixedHeaderTable As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetTemplateFieldStruct() As CLS_Template_Field_Collection
        Return HeaderFields({COLUMN_PROGRAM, "Producto", TemplateFieldType.VarChar, 50}, {"AssemblyName", "Ensamblado", TemplateFieldType.VarChar, 260},
                            {"BookName", "Libro", TemplateFieldType.VarChar, 100})
    End Function

    ''' <summary>
    ''' Forgets the books of product ProgramCode (on uninstalling it); returns the rows deleted.
    ''' </summary>
    Public Function DeleteAssemblyInformation(ByVal ProgramCode As String) As Integer
        Return New DataLayer.InternalBooks.CLS_BookRowsDAL(m_BookName, ConnectionString).Remove(COLUMN_PROGRAM & " = @program", New SqlParameter("@program", If(ProgramCode, String.Empty).Trim))
    End Function
End Class
End Namespace
