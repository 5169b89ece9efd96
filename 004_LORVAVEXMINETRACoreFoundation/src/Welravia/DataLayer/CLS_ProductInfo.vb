Imports LORVAVEX.EVRERA
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Common.DataLayer

Namespace Welravia.DataLayer
    ''' <summary>
    ''' Versión instalada de Welravia en la base de datos del proyecto (tabla WELRAVIA_PRODUCT_INFO,
    ''' un renglón).
    ''' </summary>
    Public Class CLS_ProductInfo
        ''' <summary>
        ''' The queries below write the table name out in full.
        ''' </summary>
        Public Const TableName As String = "WELRAVIA_PRODUCT_INFO"

        Public Property ConnectionString As String

        ''' <summary>
        ''' ConnectionString stays Nothing when [GLOBAL].CONFIG is not set, and must then be
        ''' assigned before any call.
        ''' </summary>
        Public Sub New()
            If Not [GLOBAL].CONFIG Is Nothing Then
                ConnectionString = [GLOBAL].CONFIG.WelraviaConnectionString
            End If
        End Sub

        ''' <summary>
        ''' El registro de la versión; Nothing si la tabla está vacía.
        ''' </summary>
        Public Function GetEntityObject() As EntityObjects.CLS_ProductInfo
            ' If the table has more than one row, the one with the lowest Id is used.
            Dim dt As DataTable = SqlHelper.ExecuteDatatable("SELECT Id, WelraviaVersion FROM WELRAVIA_PRODUCT_INFO ORDER BY Id", ConnectionString)
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return Nothing
            Dim Info As New EntityObjects.CLS_ProductInfo
            ' The Id is read as Long. A NULL version becomes an empty string, and any other
            ' version is trimmed.
            Info.Id = CLng(dt.Rows(0)(EntityObjects.CLS_ProductInfo.Field_Id))
            Info.WelraviaVersion = If(IsDBNull(dt.Rows(0)(EntityObjects.CLS_ProductInfo.Field_WelraviaVersion)), String.Empty, CStr(dt.Rows(0)(EntityObjects.CLS_ProductInfo.Field_WelraviaVersion)).Trim())
            Return Info
        End Function

        Public Function Insert(ProductInfo As EntityObjects.CLS_ProductInfo) As Integer
            ' The new identity is cast to INT in SQL and stored on the entity as Long. Both the
            ' entity and the caller's return value carry it.
            ProductInfo.Id = CLng(SqlHelper.ExecuteScalar(
                "INSERT INTO WELRAVIA_PRODUCT_INFO (WelraviaVersion) VALUES (@WelraviaVersion); SELECT CAST(SCOPE_IDENTITY() AS INT)", ConnectionString,
                SqlParam("@WelraviaVersion", ProductInfo.WelraviaVersion)))
            Return CInt(ProductInfo.Id)
        End Function

        Public Function Update(ProductInfo As EntityObjects.CLS_ProductInfo) As Integer
            ' Matches by Id and returns the rows affected, which is 0 when that Id does not exist.
            Return SqlHelper.ExecuteNonQuery(
                "UPDATE WELRAVIA_PRODUCT_INFO SET WelraviaVersion = @WelraviaVersion WHERE Id = @Id", ConnectionString,
                SqlParam("@WelraviaVersion", ProductInfo.WelraviaVersion), SqlParam("@Id", ProductInfo.Id))
        End Function

    End Class
End Namespace
