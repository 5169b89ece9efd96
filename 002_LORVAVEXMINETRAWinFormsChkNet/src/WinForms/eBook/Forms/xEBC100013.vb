Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace Global.LORVAVEX.MINETRA.WinForms.eBook.Forms
''' <summary>
''' Opens the book of a template: its name and the records of its header table. With esVirtual
''' the book is the template's virtual book (one made from an imported sheet).
''' </summary>
Public Class xEBC100013

    Private ReadOnly m_TemplateId As Integer

    Public Sub New(ByVal TemplateId As Integer)
        InitializeComponent()
        m_TemplateId = TemplateId
    End Sub

    ''' <summary>
    ''' Open the template's virtual book rather than its ordinary one.
    ''' </summary>
    Public Property esVirtual As Boolean

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        Dim books = New CLS_Conf_Bloq().FindBy(New CLS_BookInfo With {.TemplateId = m_TemplateId})
        Dim book As CLS_BookInfo = books.Where(Function(b) b.TemplateId = m_TemplateId AndAlso b.IsVirtualBook = Me.esVirtual).FirstOrDefault()
        If book Is Nothing Then
            Me.BookLabel.Text = String.Format("La plantilla {0} no tiene libro{1}.", m_TemplateId, If(Me.esVirtual, " virtual", String.Empty))
            Return
        End If
        Me.Text = book.Name
        Me.BookLabel.Text = If(String.IsNullOrWhiteSpace(book.Description), book.Name, String.Format("{0} - {1}", book.Name, book.Description))
        Dim records As DataTable = LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(
            String.Format("SELECT * FROM {0} ORDER BY {1}", CLS_MAESTRA.QuoteName(CLS_MAESTRA.HeaderTableOf(book)), CLS_MAESTRA.KEY_COLUMN),
            LORVAVEX.EVRERA.GLOBAL.CONFIG.SystemConnectionString)
        Me.RecordsGridView.DataSource = records
        Me.StatusLabel.Text = String.Format("{0} registros", records.Rows.Count)
    End Sub

End Class
End Namespace
