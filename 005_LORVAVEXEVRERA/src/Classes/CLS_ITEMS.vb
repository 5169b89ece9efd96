Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess

Namespace Classes
''' <summary>
''' One entry (folder or dashboard) of the eBook folder tree, table CECCONMAEITE keyed by
''' CECCONKEY.
''' </summary>
Public Class CLS_ITEMS

    Public Property ID As Integer

    ''' <summary>
    ''' Deletes the entry from the system database and returns the number of rows removed. Its
    ''' children are not touched; callers delete them first.
    ''' </summary>
    Public Function Deleted() As Integer
        Return SqlHelper.ExecuteNonQuery("DELETE FROM CECCONMAEITE WHERE CECCONKEY = @CECCONKEY", [GLOBAL].CONFIG.SystemConnectionString,
                                         New SqlParameter("@CECCONKEY", ID.ToString()))
    End Function

End Class
End Namespace
