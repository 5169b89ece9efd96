' Stores and checks permits, which are Type/Code pairs held per access group in
' tbAccessGroupKeysPermits, and resolves the permit for one user and one menu option. An instance
' holds Items, which the HasPermission overloads search and SavePermissions writes back for one
' group. The shared loaders build Items from the database: either the stored rows of a group, or
' the rows found by joining user, group and option tables. The shorter overloads take the
' connection string from [GLOBAL].CONFIG and the login from [GLOBAL].gUsuario and pass them to the
' full overload.
Namespace Classes
Public Class CLS_ITEM_PERMITS
    ''' <summary>
    ''' Stays Nothing until a loader or the caller assigns it; both HasPermission overloads return
    ''' False when it is Nothing or empty.
    ''' </summary>
    Public Property Items As List(Of CLS_ITEM_INFO)

    ''' <summary>
    ''' Permit is read only by SavePermissions, which writes only items with Permit True.
    ''' HasPermission does not look at it.
    ''' </summary>
    Class CLS_ITEM_INFO
        Public Property Type As String
        Public Property Code As String
        Public Property Description As String
        Public Property Permit As Boolean
        Public Property PageName As String
    End Class

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Hara
    ''' becomes O''Hara. Nothing stays Nothing, and String.Format writes it as an empty string,
    ''' which gives '' in the query.
    ''' </summary>
    Private Shared Function SqlText(Value As String) As String
        If Value Is Nothing Then Return Nothing
        Return Value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Compares the trimmed code without regard to case and ignores Type, so " wh01 " matches an
    ''' item coded "WH01". No return type is declared, so the Boolean is returned as Object.
    ''' </summary>
    Public Function HasPermission(ItemCode As String)
        If Items IsNot Nothing Then
            If Items.Count > 0 AndAlso Not String.IsNullOrWhiteSpace(ItemCode) Then
                Dim Exist = Items.Find(Function(x) Not String.IsNullOrWhiteSpace(x.Code) AndAlso x.Code.Trim.Equals(ItemCode.Trim, StringComparison.OrdinalIgnoreCase))
                If Exist IsNot Nothing Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Type and Code must both match after trimming, ignoring case; an item with a blank Type or
    ''' Code never matches.
    ''' </summary>
    Public Function HasPermission(ItemType As String, ItemCode As String)
        If Items IsNot Nothing Then
            If Items.Count > 0 AndAlso Not String.IsNullOrWhiteSpace(ItemType) AndAlso Not String.IsNullOrWhiteSpace(ItemCode) Then
                Dim Exist = Items.Find(Function(x) Not String.IsNullOrWhiteSpace(x.Type) AndAlso Not String.IsNullOrWhiteSpace(x.Code) AndAlso x.Type.Trim.Equals(ItemType.Trim, StringComparison.OrdinalIgnoreCase) AndAlso x.Code.Trim.Equals(ItemCode.Trim, StringComparison.OrdinalIgnoreCase))
                If Exist IsNot Nothing Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    Public Function SavePermissions(GroupCode As String) As Integer
        Return SavePermissions(GroupCode, [GLOBAL].CONFIG.PassConnectionString)
    End Function
    ''' <summary>
    ''' Replaces the group's whole permit set in one transaction: the delete always runs, and the insert
    ''' follows only when something is permitted. With no permitted items, the group ends up with no
    ''' rows. A blank GroupCode runs nothing and returns -1.
    ''' </summary>
    Public Function SavePermissions(GroupCode As String, PassConnectionString As String) As Integer
        ' Stays -1 only when GroupCode is blank; otherwise it holds whatever ExecuteNonQuery
        ' reports for the whole batch.
        Dim Result As Integer = -1
        Try
            If Not String.IsNullOrWhiteSpace(GroupCode) Then
                Dim Query = New Text.StringBuilder()
                ' With XACT_ABORT on, a runtime error in the DELETE or INSERT rolls back the whole
                ' transaction, so the group is not left with its old rows deleted and no new rows
                ' inserted.
                Query.AppendLine("SET XACT_ABORT ON;")
                Query.AppendLine("BEGIN TRANSACTION;")
                Query.AppendLine(String.Format("DELETE FROM tbAccessGroupKeysPermits WHERE GroupCode = '{0}';", SqlText(GroupCode.Trim)))
                If Items IsNot Nothing Then
                    If Items.Count > 0 Then
                        Dim ListQuery = New Text.StringBuilder()
                        For Each Item In Items
                            If Item.Permit AndAlso Not String.IsNullOrWhiteSpace(Item.Type) AndAlso Not String.IsNullOrWhiteSpace(Item.Code) Then
                                ' A separator goes before every tuple but the first; an empty
                                ' ListQuery shows that no tuple has been added yet.
                                If Not String.IsNullOrWhiteSpace(ListQuery.ToString) Then
                                    ListQuery.AppendLine(", ")
                                End If
                                ' For group "G1" and items WHS/01 and COMP/5, this builds ('G1',
                                ' 'WHS', '01') and ('G1', 'COMP', '5'), joined by ", " into a
                                ' single multi-row VALUES list.
                                ListQuery.AppendFormat("('{0}', '{1}', '{2}')", SqlText(GroupCode.Trim), SqlText(Item.Type.Trim), SqlText(Item.Code.Trim))
                            End If
                        Next
                        ' Items exist but none passed the filter, so the batch holds only the
                        ' DELETE.
                        If Not String.IsNullOrWhiteSpace(ListQuery.ToString) Then
                            Query.AppendLine("INSERT INTO tbAccessGroupKeysPermits (GroupCode, Type, Code) VALUES")
                            Query.AppendLine(ListQuery.ToString)
                        End If
                    End If
                End If
                Query.AppendLine("COMMIT TRANSACTION;")
                Result = DataAccess.SqlHelper.ExecuteNonQuery(Query.ToString, PassConnectionString)
            End If
        Catch ex As Exception
            ' Only the message is carried into the new exception; the original exception and its
            ' stack trace are not attached.
            Throw New Exception(String.Format("Failed SavePermissions. {0}", ex.Message))
        End Try
        Return Result
    End Function
    Public Shared Function GetMenuOptionGroupPermissions(GroupCode As String) As List(Of CLS_ITEM_INFO)
        Return GetMenuOptionGroupPermissions(GroupCode, [GLOBAL].CONFIG.PassConnectionString)
    End Function
    ''' <summary>
    ''' GroupCode is used as given, without the Trim that SavePermissions applies. Every returned
    ''' row becomes an item with Permit True; a NULL column leaves Type or Code as Nothing. When no
    ''' rows match, an empty list is returned, never Nothing.
    ''' </summary>
    Public Shared Function GetMenuOptionGroupPermissions(GroupCode As String, PassConnectionString As String) As List(Of CLS_ITEM_INFO)
        Try
            Dim Result = New List(Of CLS_ITEM_INFO)
            Dim Query = New Text.StringBuilder
            Query.AppendLine(String.Format("SELECT Type, Code FROM tbAccessGroupKeysPermits WHERE GroupCode = '{0}';", SqlText(GroupCode)))
            Dim Dt = DataAccess.SqlHelper.ExecuteDatatable(Query.ToString, PassConnectionString)
            If Dt IsNot Nothing Then
                If Dt.Rows.Count > 0 Then
                    For Each Row As DataRow In Dt.Rows
                        Dim Item As New CLS_ITEM_INFO
                        With Item
                            .Permit = True
                            If Not IsDBNull(Row("Type")) Then .Type = Row("Type").ToString()
                            If Not IsDBNull(Row("Code")) Then .Code = Row("Code").ToString()
                        End With
                        Result.Add(Item)
                    Next
                End If
            End If
            Return Result
        Catch ex As Exception
            Throw New Exception(String.Format("Failed GetMenuOptionGroupPermissions. {0}", ex.Message))
        End Try
    End Function
    Public Shared Function GetMenuOptionPermissions(ItemType As String, OptionKey As String) As CLS_ITEM_PERMITS
        Return GetMenuOptionPermissions([GLOBAL].gUsuario.Login, ItemType, OptionKey)
    End Function
    Public Shared Function GetMenuOptionPermissions(UserLogin As String, ItemType As String, OptionKey As String) As CLS_ITEM_PERMITS
        Return GetMenuOptionPermissions(UserLogin, ItemType, OptionKey, [GLOBAL].CONFIG.PassConnectionString)
    End Function
    ''' <summary>
    ''' Items are built from the table below with Permit left False. A NULL Code becomes "" through
    ''' DBNull.ToString, and HasPermission skips blank codes, so such a row grants nothing.
    ''' </summary>
    Public Shared Function GetMenuOptionPermissions(UserLogin As String, ItemType As String, OptionKey As String, PassConnectionString As String) As CLS_ITEM_PERMITS
        Try
            Dim Result = New CLS_ITEM_PERMITS
            Result.Items = New List(Of CLS_ITEM_INFO)
            Dim Dt = GetMenuOptionPermissionsTable(UserLogin, ItemType, OptionKey, PassConnectionString)
            If Dt IsNot Nothing Then
                If Dt.Rows.Count > 0 Then
                    For Each Row As DataRow In Dt.Rows
                        Dim Item As New CLS_ITEM_INFO
                        Item.Type = Row("Type").ToString()
                        Item.Code = Row("Code").ToString()
                        Result.Items.Add(Item)
                    Next
                End If
            End If
            Return Result
        Catch ex As Exception
            Throw New Exception(String.Format("Failed GetMenuOptionPermissions. {0}", ex.Message))
        End Try
    End Function

    Public Shared Function GetMenuOptionPermissionsTable(ItemType As String, OptionKey As String) As DataTable
        Return GetMenuOptionPermissionsTable([GLOBAL].gUsuario.Login, ItemType, OptionKey)
    End Function
    Public Shared Function GetMenuOptionPermissionsTable(UserLogin As String, ItemType As String, OptionKey As String) As DataTable
        Return GetMenuOptionPermissionsTable(UserLogin, ItemType, OptionKey, [GLOBAL].CONFIG.PassConnectionString)
    End Function
    ''' <summary>
    ''' Returns one row for each group-option link that joins the user's login to OptionKey. Type
    ''' repeats ItemType. Code comes from a lookup by name: for WHS, the warehouse whose WhsName
    ''' equals OptionKey; for COMP, the company whose CompShortame equals OptionKey. Any other type
    ''' gives a NULL Code. If a lookup finds more than one row, SQL Server raises an error.
    ''' </summary>
    Public Shared Function GetMenuOptionPermissionsTable(UserLogin As String, ItemType As String, OptionKey As String, PassConnectionString As String) As DataTable
        Try
            Dim Query = New Text.StringBuilder
            ' The declared variables are VARCHAR(20) or VARCHAR(50), so longer values are cut to
            ' that length when they are assigned.
            Query.AppendLine(String.Format("DECLARE @UserLogin VARCHAR(20) = '{0}';", SqlText(UserLogin)))
            Query.AppendLine(String.Format("DECLARE @OptionKey VARCHAR(50) = '{0}';", SqlText(OptionKey)))
            Query.AppendLine(String.Format("DECLARE @ItemType VARCHAR(20) = '{0}';", SqlText(ItemType)))
            Query.AppendLine("SELECT")
            Query.AppendLine("	@ItemType AS Type,")
            Query.AppendLine("	CASE WHEN @ItemType = 'WHS' THEN (SELECT CONVERT(VARCHAR(20), WhsCode) FROM OWHS WHERE WhsName = @OptionKey)")
            Query.AppendLine("		WHEN @ItemType = 'COMP' THEN (SELECT CONVERT(VARCHAR(20), CompId) FROM tbConfigCompanyList WHERE CompShortame = @OptionKey)")
            Query.AppendLine("	END AS Code")
            Query.AppendLine("FROM")
            ' The user's Perfil is used as the group code, and the group is linked to options
            ' through tbAccessGroupOptions. If a group is linked to the same option more than
            ' once, the query returns duplicate rows.
            Query.AppendLine("	tbUsers U INNER JOIN tbAccessGroupOptions GO ON U.Perfil = GO.Groupcode INNER JOIN tbAccessOptions O ON GO.Optioncode = O.OptionCode")
            Query.AppendLine("WHERE")
            Query.AppendLine("	U.Login = @UserLogin AND O.OptionKey = @OptionKey")
            Return DataAccess.SqlHelper.ExecuteDatatable(Query.ToString, PassConnectionString)
        Catch ex As Exception
            Throw New Exception(String.Format("Failed GetMenuOptionPermissionsTable. {0}", ex.Message))
        End Try
    End Function
End Class
End Namespace
