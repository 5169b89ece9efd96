' Sits between callers and the menu data object in moDataObject, passing most reads, lookups and
' deletes straight through and adding logic only for creation, saving and per-user filtering. The
' CreateMenuItem and CreateMenuOption overloads build a CLS_MenuInfo and, for options, a
' CLS_MenuOptionInfo from loose arguments. They resolve the option type's Id through
' CLS_OptionType.FindBy and all end in CreateMenuItem(MenuConfig, OptionConfig). Save and SaveItem
' choose between insert and update by whether the menu Id is zero. GetMenuForUser loads the
' permission table through CLS_MenuPermitions with this object's connection string, then keeps
' only the menu rows that ValidarPermiso accepts.
Imports System.Data
Imports System.Windows.Forms
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.EVRERA.Classes
Namespace Welravia.BusinessLayer
    Public Class CLS_MENU
        ''' <summary>
        ''' Single data object used by every member. ConnectionString reads and writes through it
        ''' rather than keeping its own copy.
        ''' </summary>
        Dim moDataObject As CLS_NIVMEN00

        ''' <summary>
        ''' Builds the data object with its parameterless constructor; ConnectionString can still be
        ''' assigned afterwards.
        ''' </summary>
        Public Sub New()
            moDataObject = New CLS_NIVMEN00
        End Sub

        ''' <summary>
        ''' The connection string goes straight to the data object and is not stored here.
        ''' </summary>
        Public Sub New(ByVal ConnectionString As String)

            moDataObject = New CLS_NIVMEN00(ConnectionString)

        End Sub

        ''' <summary>
        ''' Has no backing field: the value lives in moDataObject, so setting it changes the
        ''' connection for every later call. GetMenuForUser and GetMenuForUserMenu copy it into
        ''' CLS_MenuPermitions. The getter reads moDataObject without the Nothing check the setter
        ''' makes.
        ''' </summary>
        Public Property ConnectionString() As String
            Get
                Return moDataObject.ConnectionString
            End Get
            Set(ByVal value As String)
                If moDataObject IsNot Nothing Then
                    moDataObject.ConnectionString = value
                End If

            End Set
        End Property

        ''' <summary>
        ''' Maps an Id to a CLS_MenuInfo; the overload below goes the other way, from a CLS_MenuInfo
        ''' to an Integer. Both only forward.
        ''' </summary>
        Public Function GetEntityObject(Id As Integer) As CLS_MenuInfo
            Return moDataObject.GetEntityObject(Id)
        End Function

        Public Function GetEntityObject(MenuInfo As CLS_MenuInfo) As Integer
            Return moDataObject.GetEntityObject(MenuInfo)
        End Function
        ''' <summary>
        ''' GetMenuForUser uses this table as the full set of rows that it filters by permission.
        ''' </summary>
        Public Function GetMenu() As DataTable

            Return moDataObject.GetSimpleMenuTable()

        End Function
        ''' <summary>
        ''' ProgramCode defaults to an empty string and is passed on unchanged.
        ''' </summary>
        Public Function GetProgramCodes(Optional ByVal ProgramCode As String = "") As DataTable
            Return moDataObject.GetProgramCodes(ProgramCode)
        End Function
        ''' <summary>
        ''' Returns True whenever moDataObject.Delete returns without throwing; no result from it is
        ''' examined, so a failure reaches the caller only as an exception.
        ''' </summary>
        Public Function Delete(Id As Integer) As Boolean
            moDataObject.Delete(Id)
            Return True
        End Function
        ''' <summary>
        ''' Shared end point for the other creation overloads and for Save and SaveItem when Id is
        ''' zero. The caption-only overloads pass Nothing as OptionConfig.
        ''' </summary>
        Public Function CreateMenuItem(MenuConfig As CLS_MenuInfo, OptionConfig As CLS_MenuOptionInfo) As Integer
            Return moDataObject.CreateMenuItem(MenuConfig, OptionConfig)
        End Function
        ''' <summary>
        ''' Creates an inactive entry (IsActive False) with no option record and SystemId fixed at
        ''' 1. On error the message goes to the console and is rethrown as a plain Exception
        ''' wrapping only the original text; the original is not attached as InnerException.
        ''' </summary>
        <Obsolete("Función Obsoleta")>
        Public Function CreateMenuItem(ParentId As Integer, Caption As String, Description As String, ProgramCode As String) As Integer
            Try

                Dim MenuInfo As New CLS_MenuInfo
                MenuInfo.IsActive = False
                MenuInfo.ParentId = ParentId
                MenuInfo.OptionName = Caption
                MenuInfo.Description = Description
                MenuInfo.SystemId = 1 'SIN CONTPAQ
                MenuInfo.ProgramCode = ProgramCode
                Return CreateMenuItem(MenuInfo, Nothing)

            Catch ex As Exception
                Dim Message As String = String.Format("Excepción al guardar créar opción de menú: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try

        End Function

        ''' <summary>
        ''' Same as the overload above, but also stores UniqueName on the menu record.
        ''' </summary>
        Public Function CreateMenuItem(UniqueName As String, ParentId As Integer, Caption As String, Description As String, ProgramCode As String) As Integer
            Try

                Dim MenuInfo As New CLS_MenuInfo
                MenuInfo.IsActive = False
                MenuInfo.ParentId = ParentId
                MenuInfo.OptionName = Caption
                MenuInfo.Description = Description
                MenuInfo.SystemId = 1 'SIN CONTPAQ
                MenuInfo.ProgramCode = ProgramCode
                MenuInfo.UniqueName = UniqueName
                Return CreateMenuItem(MenuInfo, Nothing)

            Catch ex As Exception
                Dim Message As String = String.Format("Excepción al guardar créar opción de menú: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try

        End Function


        ''' <summary>
        ''' Looks up OptionType with a filter that holds only that field and takes the first match.
        ''' If OptionType is null or empty, FindBy returns Nothing, or the list is empty, nothing is
        ''' created. The function then ends without a Return, giving the Integer default 0.
        ''' </summary>
        Public Function CreateMenuOption(UniqueName As String, ParentId As Integer, Caption As String, Description As String, OptionType As String, OptionId As Integer, Icon() As Byte, UrlDocumentation As String, ProgramCode As String) As Integer

            If Not String.IsNullOrEmpty(OptionType) Then
                Dim Filter As New CLS_OptionTypeInfo()
                Filter.OptionType = OptionType
                Dim obj As New CLS_OptionType()
                Dim lst As List(Of CLS_OptionTypeInfo) = obj.FindBy(Filter)
                If lst IsNot Nothing Then
                    If lst.Count > 0 Then
                        Dim MenuInfo As New CLS_MenuInfo()
                        ' Option entries are created active, unlike the entries from the
                        ' caption-only CreateMenuItem overloads.
                        MenuInfo.IsActive = True
                        MenuInfo.ParentId = ParentId
                        MenuInfo.OptionName = Caption
                        MenuInfo.Description = Description
                        MenuInfo.SystemId = 1 'SIN CONTPAQ
                        MenuInfo.ProgramCode = ProgramCode
                        MenuInfo.UniqueName = UniqueName
                        Dim OptionInfo As New CLS_MenuOptionInfo()
                        ' No file path is stored in this form; the target is carried only by the
                        ' Parameters string built below.
                        OptionInfo.FileFullPath = String.Empty
                        'Obtiene el parámetro del objeto
                        Dim option_setting As String
                        ' The comparison uses the trimmed upper-case form, so " procnasa.dll "
                        ' also matches. Example: OptionType "Assembly" with OptionId 42 gives
                        ' Parameters "Menu=42"; any other type, say "REPORT", gives "OptionId=42".
                        option_setting = OptionType.Trim().ToUpper()
                        If option_setting = "PROCNASA.WEBAPP" OrElse option_setting = "PROCNASA.DLL" OrElse option_setting = "ASSEMBLY" Then
                            OptionInfo.Parameters = String.Format("Menu={0}", OptionId)
                        Else
                            OptionInfo.Parameters = String.Format("OptionId={0}", OptionId)
                        End If
                        ' If several option types match the filter, only the first one's Id is
                        ' used.
                        OptionInfo.ItemType = lst.Item(0).Id
                        ' LongDescription receives the OptionId number through implicit
                        ' conversion, and the caption doubles as ShortDescription.
                        OptionInfo.LongDescription = OptionId
                        OptionInfo.ShortDescription = Caption
                        OptionInfo.ProgramCode = ProgramCode
                        OptionInfo.Icon = Icon
                        OptionInfo.UrlDocumentation = UrlDocumentation
                        ' Clave and UniqueName receive the same value, so the option's key matches
                        ' the menu's unique name.
                        OptionInfo.Clave = UniqueName
                        Return CreateMenuItem(MenuInfo, OptionInfo)

                    End If
                End If
            End If
        End Function
        ''' <summary>
        ''' Same flow as the overload above, but MenuInfo.UniqueName is left unset and Clave comes
        ''' from its own optional argument, which defaults to "". It has no error wrapper, so FindBy
        ''' or data exceptions propagate unchanged.
        ''' </summary>
        <Obsolete("Función Obsoleta")>
        Public Function CreateMenuOption(ParentId As Integer, Caption As String, Description As String, OptionType As String, OptionId As Integer, Icon() As Byte, UrlDocumentation As String, ProgramCode As String, Optional ByVal Clave As String = "") As Integer
            If Not String.IsNullOrEmpty(OptionType) Then
                Dim Filter As New CLS_OptionTypeInfo()
                Filter.OptionType = OptionType
                Dim obj As New CLS_OptionType()
                Dim lst As List(Of CLS_OptionTypeInfo) = obj.FindBy(Filter)
                If lst IsNot Nothing Then
                    If lst.Count > 0 Then
                        Dim MenuInfo As New CLS_MenuInfo()
                        MenuInfo.IsActive = True
                        MenuInfo.ParentId = ParentId
                        MenuInfo.OptionName = Caption
                        MenuInfo.Description = Description
                        MenuInfo.SystemId = 1 'SIN CONTPAQ
                        MenuInfo.ProgramCode = ProgramCode
                        Dim OptionInfo As New CLS_MenuOptionInfo()
                        OptionInfo.FileFullPath = String.Empty
                        'Obtiene el parámetro del objeto
                        Dim option_setting As String
                        option_setting = OptionType.Trim().ToUpper()
                        If option_setting = "PROCNASA.WEBAPP" OrElse option_setting = "PROCNASA.DLL" OrElse option_setting = "ASSEMBLY" Then
                            OptionInfo.Parameters = String.Format("Menu={0}", OptionId)
                        Else
                            OptionInfo.Parameters = String.Format("OptionId={0}", OptionId)
                        End If
                        OptionInfo.ItemType = lst.Item(0).Id
                        OptionInfo.LongDescription = OptionId
                        OptionInfo.ShortDescription = Caption
                        OptionInfo.ProgramCode = ProgramCode
                        OptionInfo.Icon = Icon
                        OptionInfo.UrlDocumentation = UrlDocumentation
                        OptionInfo.Clave = Clave
                        Return CreateMenuItem(MenuInfo, OptionInfo)

                    End If
                End If
            End If
        End Function

        ''' <summary>
        ''' The caller supplies the file path and Parameters string verbatim, so no "Menu=" or
        ''' "OptionId=" text is built. LongDescription and ShortDescription are left unset. An
        ''' unknown or empty OptionType still yields 0, and errors are logged to the console and
        ''' rethrown as with CreateMenuItem.
        ''' </summary>
        <Obsolete("Función Obsoleta")>
        Public Function CreateMenuOption(ParentId As Integer, Caption As String, Description As String, OptionType As String, AssemblyPath As String, Parameters As String, Icon() As Byte, UrlDocumentacion As String, ProgramCode As String, Optional ByVal Clave As String = "") As Integer
            Try

                If Not String.IsNullOrEmpty(OptionType) Then
                    Dim Filter As New CLS_OptionTypeInfo()
                    Filter.OptionType = OptionType
                    Dim obj As New CLS_OptionType()
                    Dim lst As List(Of CLS_OptionTypeInfo) = obj.FindBy(Filter)
                    If lst IsNot Nothing Then
                        If lst.Count > 0 Then
                            Dim MenuInfo As New CLS_MenuInfo()
                            MenuInfo.IsActive = True
                            MenuInfo.ParentId = ParentId
                            MenuInfo.OptionName = Caption
                            MenuInfo.Description = Description
                            MenuInfo.SystemId = 1 'SIN CONTPAQ
                            MenuInfo.ProgramCode = ProgramCode
                            Dim OptionInfo As New CLS_MenuOptionInfo()
                            OptionInfo.FileFullPath = AssemblyPath
                            OptionInfo.Parameters = Parameters
                            OptionInfo.ItemType = lst.Item(0).Id
                            OptionInfo.ProgramCode = ProgramCode
                            OptionInfo.Icon = Icon
                            OptionInfo.UrlDocumentation = UrlDocumentacion
                            OptionInfo.Clave = Clave
                            Return CreateMenuItem(MenuInfo, OptionInfo)

                        End If
                    End If
                End If
            Catch ex As Exception
                Dim Message As String = String.Format("Excepción al guardar créar opción de menú: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function

        ''' <summary>
        ''' Takes both UniqueName and Clave, but OptionInfo.Clave is assigned from UniqueName and
        ''' the Clave argument is not read.
        ''' </summary>
        <Obsolete("Función Obsoleta")>
        Public Function CreateMenuOption(UniqueName As String, ParentId As Integer, Caption As String, Description As String, OptionType As String, AssemblyPath As String, Parameters As String, Icon() As Byte, UrlDocumentacion As String, ProgramCode As String, Clave As String) As Integer
            Try

                If Not String.IsNullOrEmpty(OptionType) Then
                    Dim Filter As New CLS_OptionTypeInfo()
                    Filter.OptionType = OptionType
                    Dim obj As New CLS_OptionType()
                    Dim lst As List(Of CLS_OptionTypeInfo) = obj.FindBy(Filter)
                    If lst IsNot Nothing Then
                        If lst.Count > 0 Then
                            Dim MenuInfo As New CLS_MenuInfo()
                            MenuInfo.IsActive = True
                            MenuInfo.ParentId = ParentId
                            MenuInfo.OptionName = Caption
                            MenuInfo.Description = Description
                            MenuInfo.SystemId = 1 'SIN CONTPAQ
                            MenuInfo.ProgramCode = ProgramCode
                            MenuInfo.UniqueName = UniqueName
                            Dim OptionInfo As New CLS_MenuOptionInfo()
                            OptionInfo.FileFullPath = AssemblyPath
                            OptionInfo.Parameters = Parameters
                            OptionInfo.ItemType = lst.Item(0).Id
                            OptionInfo.ProgramCode = ProgramCode
                            OptionInfo.Icon = Icon
                            OptionInfo.UrlDocumentation = UrlDocumentacion
                            OptionInfo.Clave = UniqueName
                            Return CreateMenuItem(MenuInfo, OptionInfo)

                        End If
                    End If
                End If
            Catch ex As Exception
                Dim Message As String = String.Format("Excepción al guardar créar opción de menú: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function

        ''' <summary>
        ''' Passing Nothing selects the eleven-parameter overload above. That overload sets Clave
        ''' from UniqueName, so the stored key is the same as if a Clave had been given.
        ''' </summary>
        Public Function CreateMenuOption(UniqueName As String, ParentId As Integer, Caption As String, Description As String, OptionType As String, AssemblyPath As String, Parameters As String, Icon() As Byte, UrlDocumentacion As String, ProgramCode As String) As Integer
            Return CreateMenuOption(UniqueName, ParentId, Caption, Description, OptionType, AssemblyPath, Parameters, Icon, UrlDocumentacion, ProgramCode, Nothing)
        End Function

        ''' <summary>
        ''' Id 0 means a new record: menu and option are inserted together and the data object's
        ''' returned Id is passed back. Otherwise the menu row is updated, and the option only when
        ''' it is not Nothing and already has a positive Id. An option with Id 0 is not created
        ''' here, unlike in SaveItem. The result is then the existing MenuInfo.Id.
        ''' </summary>
        Public Function Save(MenuInfo As CLS_MenuInfo, OptionInfo As CLS_MenuOptionInfo) As Integer
            If MenuInfo.Id = 0 Then
                Return moDataObject.CreateMenuItem(MenuInfo, OptionInfo)
            Else
                moDataObject.Update(MenuInfo)
                If OptionInfo IsNot Nothing Then
                    If OptionInfo.Id > 0 Then
                        ' The option is written through a separate data object built with its
                        ' parameterless constructor, so this instance's ConnectionString is not
                        ' passed to it.
                        Dim ItemDO As New CLS_FILE01()
                        ItemDO.Update(OptionInfo)
                    End If

                End If
                Return MenuInfo.Id
            End If

        End Function

        ''' <summary>
        ''' Like Save, except that an option with Id 0 or less is inserted instead of skipped once
        ''' the menu already exists.
        ''' </summary>
        Public Function SaveItem(MenuInfo As CLS_MenuInfo, OptionInfo As CLS_MenuOptionInfo) As Integer
            If MenuInfo.Id = 0 Then
                Return moDataObject.CreateMenuItem(MenuInfo, OptionInfo)
            Else
                Dim ItemDO As New CLS_FILE01()
                moDataObject.Update(MenuInfo)
                If OptionInfo IsNot Nothing Then

                    ' Links the option to its menu before writing, so an option built without
                    ' MenuId is still attached to the menu being saved.
                    OptionInfo.MenuId = MenuInfo.Id
                    If OptionInfo.Id > 0 Then
                        ItemDO.Update(OptionInfo)
                    Else
                        ItemDO.CreateMenuOption(OptionInfo)
                    End If

                End If
                Return MenuInfo.Id
            End If

        End Function

        ''' <summary>
        ''' Unpacks Iniciales, PositionCode and GroupCode; a Nothing Usuario throws before any query
        ''' runs.
        ''' </summary>
        Public Function GetMenuForUser(Usuario As CLS_USUARIO) As DataTable
            Return GetMenuForUser(Usuario.Iniciales, Usuario.PositionCode, Usuario.GroupCode)
        End Function

        ''' <summary>
        ''' Same unpacking as GetMenuForUser, but it returns the permission-based menu table
        ''' unfiltered.
        ''' </summary>
        Public Function GetMenuForUserMenu(Usuario As CLS_USUARIO) As DataTable
            Return GetMenuForUserMenu(Usuario.Iniciales, Usuario.PositionCode, Usuario.GroupCode)
        End Function


        ''' <summary>
        ''' Clone copies only the schema, so Result starts empty with the same columns, and
        ''' ImportRow copies each allowed row. Example: with menu rows Id 1, 2 and 3, and
        ''' permissions holding MenuId 2 and OptionId 3, the result holds rows 2 and 3. Any error is
        ''' logged and rethrown as a plain Exception with the wrapped message.
        ''' </summary>
        Public Function GetMenuForUser(Initials As String, PositionCode As String, GroupCode As String) As DataTable
            Try
                Dim Permitions As CLS_MenuPermitions
                Dim MenuCompleto As DataTable
                Dim UserPermitions As DataTable
                Dim Result As DataTable

                Permitions = New CLS_MenuPermitions With {
                    .ConnectionString = ConnectionString
                }
                UserPermitions = Permitions.GetAllUserPermitions(Initials, PositionCode, GroupCode)
                MenuCompleto = GetMenu()
                Result = MenuCompleto.Clone()
                For Each row As DataRow In MenuCompleto.Rows
                    ' row("Id") is converted implicitly to the Integer parameter, so an Id column
                    ' that does not hold a number throws here.
                    If ValidarPermiso(row("Id"), UserPermitions) Then
                        Result.ImportRow(row)
                    End If
                Next
                Return Result
            Catch ex As Exception
                Dim Message As String = String.Format("Excepción al leer el menú del usuario: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function

        ''' <summary>
        ''' Returns the permission lookup's table directly, without matching it against GetMenu.
        ''' </summary>
        Public Function GetMenuForUserMenu(Initials As String, PositionCode As String, GroupCode As String) As DataTable
            Try
                Dim Permitions As CLS_MenuPermitions = New CLS_MenuPermitions With {
                    .ConnectionString = ConnectionString
                }
                Dim UserPermitions As DataTable = Permitions.GetAllUserPermitionsMenu(Initials, PositionCode, GroupCode)
                Return UserPermitions
            Catch ex As Exception
                Dim Message As String = String.Format("Excepción al leer el menú del usuario: {0}", ex.Message)
                Console.WriteLine(Message)
                Throw New Exception(Message)
            End Try
        End Function


        ''' <summary>
        ''' Tries three filters in order and returns True at the first one that matches a current
        ''' row. The id is compared as MenuId, then as OptionId, then as ProgramCode text. If none
        ''' match, the function falls off the end and returns the Boolean default False. If Select
        ''' throws, for example because the table lacks one of these columns, the remaining filters
        ''' are skipped and a message box is shown before returning False.
        ''' </summary>
        Private Function ValidarPermiso(MenuId As Integer, Permisos As DataTable) As Boolean
            Try

                Dim Filtro As String = String.Format(" MenuId = {0}", MenuId)
                ' CurrentRows leaves out rows marked Deleted, so removed permissions do not count.
                Dim res() As DataRow = Permisos.Select(Filtro, String.Empty, DataViewRowState.CurrentRows)

                If res IsNot Nothing Then
                    If res.Length > 0 Then
                        Return True
                    End If
                End If

                Filtro = String.Format(" OptionId = {0}", MenuId)
                res = Permisos.Select(Filtro, String.Empty, DataViewRowState.CurrentRows)

                If res IsNot Nothing AndAlso res.Length > 0 Then
                    Return True
                End If

                ' ProgramCode is compared as a quoted string with the numeric id as its text;
                ' MenuId 15 gives the filter ProgramCode = '15'.
                Filtro = String.Format(" ProgramCode = '{0}'", MenuId)
                res = Permisos.Select(Filtro, String.Empty, DataViewRowState.CurrentRows)

                If res IsNot Nothing AndAlso res.Length > 0 Then
                    Return True
                End If

            Catch ex As Exception
                MessageBox.Show(String.Format("Error en el Criterio de Permisos: {0}", ex.Message))
            End Try


        End Function

        ''' <summary>
        ''' Only forwards; the tree layout is whatever the data object builds.
        ''' </summary>
        Public Function GetTreeMenuTable() As DataTable
            Return moDataObject.GetTreeMenuTable()
        End Function

        ''' <summary>
        ''' Returns the data object's Boolean as is, unlike Delete, which always reports True.
        ''' </summary>
        Public Function DeleteSatelliteMenu(ProgramCode As String) As Boolean
            Return moDataObject.DeleteSatelliteMenu(ProgramCode)
        End Function

        Public Function FindBy(Menu As CLS_MenuInfo) As List(Of CLS_MenuInfo)
            Return moDataObject.FindBy(Menu)
        End Function

        ''' <summary>
        ''' Builds a new Hashtable on each call with three fixed entries. Hashtable keys are
        ''' case-sensitive by default, so lookups must use this exact casing. "PROCNASA.DLL" is one
        ''' of the option types that CreateMenuOption turns into "Menu=" parameters.
        ''' </summary>
        Public Function GetParameterOptions() As Hashtable
            Dim Tbl As New Hashtable
            Tbl.Add("licencia", "offline")
            Tbl.Add("TIPSOL", "PROCNASA.DLL")
            Tbl.Add("COREPROCESS", "COREPROCESS")
            Return Tbl
        End Function

        ''' <summary>
        ''' OptionTypeId is declared without a type, so it is an Object and is handed on without
        ''' conversion.
        ''' </summary>
        Public Function GetIdNIVMEN00(OptionTypeId) As Integer
            Return moDataObject.GetIdNIVMEN00(OptionTypeId)
        End Function

        ''' <summary>
        ''' Exceptions are rethrown as a plain Exception carrying only the wrapped message.
        ''' </summary>
        Public Function FindProgramCodeItem(ItemId As Integer) As String
            Try
                Dim ProgramCode As String = moDataObject.FindProgramCodeItem(ItemId)
                Return ProgramCode
            Catch ex As Exception
                Throw New Exception(String.Format("Excepción al buscar ProgramCode para item de Menú: {0}", ex.Message))

            End Try
        End Function

        ''' <summary>
        ''' Returns the count the data object reports for the code, so zero means no item uses it.
        ''' </summary>
        Public Function ExistProgramCode(ProgramCode As String) As Integer
            Try
                Dim NumberOfItems As Integer = moDataObject.ExistProgramCode(ProgramCode)
                Return NumberOfItems
            Catch ex As Exception
                Throw New Exception(String.Format("Excepción al verificar la existencia de la clave: {0}", ex.Message))

            End Try

        End Function

        ''' <summary>
        ''' Forwards the whole list; how items are matched against it is left to the data object.
        ''' </summary>
        Public Sub RemoveMissingItem(ListMenu As List(Of Integer))
            Try
                moDataObject.RemoveMissingItem(ListMenu)
            Catch ex As Exception
                Throw New Exception(String.Format("Excepción al eliminar elementos faltantes: {0}", ex.Message))

            End Try
        End Sub

        ''' <summary>
        ''' Same as the overload above, with a program code passed alongside the list.
        ''' </summary>
        Public Sub RemoveMissingItem(PogramCode As String, ListMenu As List(Of Integer))
            Try
                moDataObject.RemoveMissingItem(PogramCode, ListMenu)
            Catch ex As Exception
                Throw New Exception(String.Format("Excepción al eliminar elementos faltantes: {0}", ex.Message))

            End Try
        End Sub

        ''' <summary>
        ''' Turns a single DataRow, for example one from GetMenu or GetMenuForUser, into a
        ''' CLS_MenuInfo through the data object.
        ''' </summary>
        Public Function GetMenuInfo(row As DataRow) As CLS_MenuInfo
            Return moDataObject.GetMenuInfo(row)
        End Function

    End Class

End Namespace
