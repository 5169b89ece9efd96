Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The processes of the modules (book ProcesosModulo): code and description of each process that
''' a notification can belong to.
''' </summary>
Public Class CLS_ProcesoModulo_BAL
    Inherits CLS_InternalBook

    Public Const m_BookName As String = "ProcesosModulo"
    Public Const HELP_DESCRIPTION As String = "Procesos de los módulos"
    Public Const HELP_PREFIX As String = "PRC"
    Public Const COLUMN_CODE As String = "Codigo"
    Public Const COLUMN_DESCRIPTION As String = "Descripcion"

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return HELP_DESCRIPTION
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
        Return HeaderFields({COLUMN_CODE, "Código del proceso", TemplateFieldType.VarChar, 20}, {COLUMN_DESCRIPTION, "Descripción", TemplateFieldType.VarChar, 200})
    End Function

    ''' <summary>
    ''' Id of the help that lists the processes, creating it over the book's table when there is
    ''' none; 0 while the book does not exist.
    ''' </summary>
    Public Shared Function GetorCreateHelpProcessCode() As Integer
        Dim Book As CLS_BookInfo = New DataLayer.CLS_Conf_Bloq().GetBook(m_BookName)
        If Book.Id <= 0 Then Return 0
        Dim Help As New CLS_HELP
        Dim Found As List(Of CLS_TabEstInfo) = Help.FindBy(New CLS_TabEstInfo With {.Description = HELP_DESCRIPTION})
        If Found.Count > 0 Then Return Found(0).Id
        Return Help.Save(New CLS_TabEstInfo With {.Code = HELP_PREFIX & Book.Id.ToString, .Description = HELP_DESCRIPTION, .TableName = DataLayer.CLS_MAESTRA.HeaderTableOf(Book),
                                                  .Field1 = COLUMN_CODE, .Field2 = COLUMN_DESCRIPTION, .Header1 = "Proceso", .Header2 = "Descripción"})
    End Function
End Class
End Namespace
