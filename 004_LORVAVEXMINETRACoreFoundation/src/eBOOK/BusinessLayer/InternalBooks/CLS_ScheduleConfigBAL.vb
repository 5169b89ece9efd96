Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The schedule configurations (book ScheduleConfig): which book each schedule keeps its
''' appointments in, its helps, reports and mail templates.
''' </summary>
Public Class CLS_ScheduleConfigBAL
    Inherits CLS_InternalBook

    Public Const m_BookName As String = "ScheduleConfig"
    ''' <summary>
    ''' This code identifies the system's default schedule. GetOrInstallDefaultSchedule uses it both
    ''' to find that row and as the Code and Name of the row it creates.
    ''' </summary>
    Public Const m_DefaultSchedule As String = "iAgendaSistema"

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Configuración de agendas"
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
        ' This local helper gives every field the same four-element shape: name, caption, type and
        ' length. Fields that are not text (Int, Bit) pass a length of 0.
        Dim N = Function(Name As String, Description As String, FieldType As String, Length As Integer) New Object() {Name, Description, FieldType, Length}
        ' BookId, the Help*Id, ReportId* and MailTemplateId* fields are stored as plain integers;
        ' this template declares no link between them and other tables. IsPublic,
        ' SeguimientoAlTerminar and Notificar are Bit fields, while EsAvanzada is one character of
        ' text, not a Bit.
        Return HeaderFields(N(CLS_ScheduleConfigInfo.DatabaseFieldName.Code, "Código", TemplateFieldType.VarChar, 50),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.Name, "Nombre", TemplateFieldType.VarChar, 100),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.Description, "Descripción", TemplateFieldType.VarChar, 500),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.BookId, "Libro de las citas", TemplateFieldType.Int, 0),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.Help1Id, "Ayuda 1", TemplateFieldType.Int, 0),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.Help2Id, "Ayuda 2", TemplateFieldType.Int, 0),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.Help3Id, "Ayuda 3", TemplateFieldType.Int, 0),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.IsPublic, "Pública", TemplateFieldType.Bit, 0),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.ViewName, "Vista", TemplateFieldType.VarChar, 100),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.SeguimientoAlTerminar, "Seguimiento al terminar", TemplateFieldType.Bit, 0),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.Notificar, "Notificar", TemplateFieldType.Bit, 0),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.CampoFiltroHelp2, "Campo de filtro de la ayuda 2", TemplateFieldType.VarChar, 100),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.ValorFiltroHelp2, "Valor de filtro de la ayuda 2", TemplateFieldType.VarChar, 100),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.FiltroCadenaHelp2, "Filtro de la ayuda 2", TemplateFieldType.VarChar, 500),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.ReportId1, "Reporte 1", TemplateFieldType.Int, 0),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.ReportId2, "Reporte 2", TemplateFieldType.Int, 0),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.ReportId3, "Reporte 3", TemplateFieldType.Int, 0),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.MailTemplateId1, "Plantilla de correo 1", TemplateFieldType.Int, 0),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.MailTemplateId2, "Plantilla de correo 2", TemplateFieldType.Int, 0),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.MailTemplateId3, "Plantilla de correo 3", TemplateFieldType.Int, 0),
                            N(CLS_ScheduleConfigInfo.DatabaseFieldName.EsAvanzada, "Avanzada", TemplateFieldType.VarChar, 1))
    End Function

    ''' <summary>
    ''' Id of the system's public schedule configuration, which is created when it is missing.
    ''' </summary>
    Public Function GetOrInstallDefaultSchedule() As Integer
        ' A single data-access object serves both the lookup and the insert, so both run on the
        ' same book and ConnectionString.
        Dim Rows As New DataLayer.InternalBooks.CLS_BookRowsDAL(m_BookName, ConnectionString)
        ' The lookup matches only Code. A row with that code is returned as it is, even if it is
        ' not public or its name differs.
        Dim Existing As DataTable = Rows.Rows(CLS_ScheduleConfigInfo.DatabaseFieldName.Code & " = @code", New SqlClient.SqlParameter("@code", m_DefaultSchedule))
        ' If the code appears on more than one row, the key of the first row returned is used.
        ' Because the lookup finds the row once it exists, repeated calls return the same Id
        ' rather than adding copies.
        If Existing.Rows.Count > 0 Then Return CInt(Existing.Rows(0)(DataLayer.CLS_MAESTRA.KEY_COLUMN))
        ' Only Code, Name, Description and IsPublic are written. The help, report, mail template
        ' and book columns are left out of the dictionary. The value that Add returns is passed
        ' back as the new configuration's Id.
        Return Rows.Add(New Dictionary(Of String, Object) From {
            {CLS_ScheduleConfigInfo.DatabaseFieldName.Code, m_DefaultSchedule},
            {CLS_ScheduleConfigInfo.DatabaseFieldName.Name, m_DefaultSchedule},
            {CLS_ScheduleConfigInfo.DatabaseFieldName.Description, "Agenda del sistema"},
            {CLS_ScheduleConfigInfo.DatabaseFieldName.IsPublic, True}})
    End Function
End Class
End Namespace
