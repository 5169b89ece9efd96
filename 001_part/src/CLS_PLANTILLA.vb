Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook

''' <summary>
''' A new book template as the import windows register it: its name (DESC_DOC) and whether other
''' imports may use it (CommonTemplate 1; such templates are listed in PLANTILLA_COMUN).
''' </summary>
Public Class CLS_PLANTILLA

    Public Const COMMON_TABLE_NAME As String = "PLANTILLA_COMUN"

    Public Property DESC_DOC As String = String.Empty
    Public Property CommonTemplate As Integer

    ''' <summary>
    ''' Stores the template (PLANTILLA) and returns its code (CVE_DOC).
    ''' </summary>
    Public Function insert() As Integer
        Dim Template As New BusinessLayer.CLS_TemplateInfo With {.Description = DESC_DOC}
        If LORVAVEX.EVRERA.[GLOBAL].gUsuario IsNot Nothing Then Template.LastPassword = LORVAVEX.EVRERA.[GLOBAL].gUsuario.Login
        Dim Storage As New DataLayer.CLS_Template()
        Dim TemplateId As Integer = Storage.InsertHeader(Template)
        If TemplateId > 0 AndAlso CommonTemplate = 1 Then
            SqlHelper.ExecuteNonQuery("INSERT INTO " & COMMON_TABLE_NAME & " (CVE_DOC) VALUES (@id)", Storage.ConnectionString, New SqlParameter("@id", TemplateId))
        End If
        Return TemplateId
    End Function

End Class
