Imports LORVAVEX.EVRERA.DataAccess

''' <summary>
''' The lists the import windows choose from: the saved workbook imports and the common templates.
''' </summary>
Public Class CLS_EXCEL_IMPORT_LIST

    ''' <summary>
    ''' The saved workbook imports: "Nombre Libros", "ID Plantilla" and "Cursor" (the saved mapping).
    ''' </summary>
    Public Shared Function getAllBookList() As DataTable
        Return SqlHelper.ExecuteDatatable("SELECT NOMBRE AS [Nombre Libros], CVE_DOC AS [ID Plantilla], Id AS [Cursor] FROM " & CLS_CONFIGIMPORTEXCEL.TABLE_NAME &
                                          " WHERE ES_VIRTUAL = 0 ORDER BY NOMBRE", LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
    End Function

    ''' <summary>
    ''' The templates other imports may use: CVE_DOC and DESC_DOC.
    ''' </summary>
    Public Shared Function getAllCommonTemplatesList() As DataTable
        Return SqlHelper.ExecuteDatatable("SELECT P.CVE_DOC, P.DESC_DOC FROM PLANTILLA P INNER JOIN " & CLS_PLANTILLA.COMMON_TABLE_NAME & " C ON C.CVE_DOC = P.CVE_DOC ORDER BY P.DESC_DOC",
                                          LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString)
    End Function

End Class
