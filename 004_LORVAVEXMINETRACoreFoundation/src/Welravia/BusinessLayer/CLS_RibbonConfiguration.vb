' Manages a three-level ribbon tree stored by the data-layer class of the same name, with each
' element bound to a program code. Pages have ItemType 0 and ParentId 0, groups have ItemType 1
' under a page, and items have ItemType 2 under a group. The RibbonAdd methods are called top down
' (page, then groups, then items), because each returns the Id that the next level uses as
' ParentId. They look an element up by program code, type, description and parent, and insert it
' when the lookup gives 0 or less; groups and items found that way only have their Order brought
' in line. Most other members forward straight to the data layer, and several rewrap its errors in
' resource messages.
Imports System.Environment
Imports LORVAVEX.MINETRA.CoreFoundation.PROCNASA
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports System.Windows.Forms

Namespace Welravia.BusinessLayer
Public Class CLS_RibbonConfiguration
    Private ReadOnly _ribbonConfig As New DataLayer.CLS_RibbonConfiguration()

    Public Function GetSimpleTable() As DataTable
        Return _ribbonConfig.GetSimpleTable()
    End Function
    Public Function GetUnassignedOptionMenu() As DataTable
        Return _ribbonConfig.GetUnassignedOptionMenu()
    End Function

    Public Function GetOptionMenu() As DataTable
        Return _ribbonConfig.GetOptionMenu()
    End Function

    Public Function PageAlreadyExists(ByVal PageName As String) As Boolean
        Return _ribbonConfig.PageAlreadyExists(PageName)
    End Function
    ''' <summary>
    ''' Returns the first column of the first row whose second column equals OptionName, or 0 when
    ''' the table is Nothing, is empty or has no match. Single quotes are doubled for the DataTable
    ''' filter syntax, so Client's list becomes the filter value 'Client''s list'.
    ''' </summary>
    Public Function GetMenuOptionId(ByVal OptionName As String, ByVal Menu As DataTable) As Integer
        Dim Id As Integer = Nothing

        If Menu IsNot Nothing AndAlso Menu.Rows.Count > 0 Then
            Dim r As DataRow() = Menu.Select(String.Format("{0}='{1}'", Menu.Columns(1).ColumnName, Replace(OptionName, "'", "''")), String.Empty, DataViewRowState.CurrentRows)
            If r IsNot Nothing Then
                If r.Length > 0 Then
                    ' The cell is converted implicitly to Integer, so the first column must hold a
                    ' numeric id.
                    Id = r(0)(0)
                End If
            End If
        End If

        Return Id
    End Function
    ''' <summary>
    ''' Builds a page and a group of the same name under it, then adds one item per option found in
    ''' the menu table. An existing page is left untouched and the method still returns True. A
    ''' Nothing or empty list reaches the end without a Return and yields False.
    ''' </summary>
    Public Function CreateRibbonPageOptions(ByVal PageName As String, ByVal OptionNames As List(Of String), ByVal ProgramCode As String) As Boolean
        If OptionNames IsNot Nothing AndAlso OptionNames.Count > 0 Then
            If Not PageAlreadyExists(PageName) Then
                Dim p1 = InsertParent(New CLS_RibbonConfigurationInfo With {.Descripcion = PageName, .ItemType = 0, .ParentId = 0, .ProgramCode = ProgramCode})

                Dim p2 = InsertParent(New CLS_RibbonConfigurationInfo With {.Descripcion = PageName, .ItemType = 1, .ParentId = p1, .ProgramCode = ProgramCode})

                ' The menu table is read once and then searched in memory for every name.
                Dim OptionMenu As DataTable = GetOptionMenu()

                Dim count As Integer = 0
                For Each name In OptionNames
                    Dim MenuId = GetMenuOptionId(name, OptionMenu)

                    ' Names with no menu entry are skipped without taking an Order slot: with A
                    ' found, B missing and C found, A gets Order 0 and C gets Order 1.
                    If MenuId > 0 Then
                        InsertChild(New CLS_RibbonConfigurationInfo With {.Descripcion = name,
                                                                          .ItemType = 2,
                                                                          .MenuOptionId = MenuId,
                                                                          .Order = count,
                                                                          .ParentId = p2,
                                                                          .ProgramCode = ProgramCode})

                        count = count + 1
                    End If
                Next
            End If

            Return True
        End If
    End Function
    Public Function InsertChild(ByVal RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
        Return _ribbonConfig.InsertChild(RibbonConfigurationInfo)
    End Function
    Public Function InsertParent(ByVal RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
        Return _ribbonConfig.InsertParent(RibbonConfigurationInfo)
    End Function

    ''' <summary>
    ''' No return type is declared, so the data layer's result comes back as Object.
    ''' </summary>
    Public Function GetPageConfiguration(ByVal PageName As String, Optional ByVal ProgramCode As String = Nothing)
        Return _ribbonConfig.GetPageConfiguration(PageName, ProgramCode)
    End Function

#Region "CONSTRUCCIÓN DE COMANDO"

    Public Function RibbonAddPage(ByVal PageName As String, ByVal ProgramCode As String) As Integer
        Dim d As New CLS_RibbonConfigurationInfo()
        With d
            .Descripcion = PageName
            .ParentId = 0
            .Order = 0
            .ItemType = 0
            .ProgramCode = ProgramCode

            ' The page is looked up first, so calling this again with the same name and program
            ' code returns the existing Id instead of adding a duplicate.
            d.Id = _ribbonConfig.RibbonGetElementId(d.ProgramCode, d.ItemType, d.Descripcion, d.ParentId)

            If d.Id <= 0 Then d.Id = InsertParent(d)
        End With

        Return d.Id
    End Function

    Public Function RibbonAddGroup(ByVal PageId As Integer, ByVal [Order] As Integer, ByVal GroupName As String, ByVal ProgramCode As String) As Integer
        Dim d As New CLS_RibbonConfigurationInfo()
        With d

            .Descripcion = GroupName
            .ParentId = PageId
            .Order = [Order]
            .ItemType = 1
            .ProgramCode = ProgramCode

            d.Id = _ribbonConfig.RibbonGetElementId(d.ProgramCode, d.ItemType, d.Descripcion, d.ParentId)

        End With
        ' A new group is inserted with the given Order. An existing group keeps its row and is
        ' only reordered when its stored Order differs.
        If d.Id <= 0 Then
            d.Id = InsertParent(d)
        Else
            'Verificar cambios en el orden
            Dim ExistOrder As Integer = _ribbonConfig.RibbonGetFieldValue(d.Id, "Order")

            If d.[Order] <> ExistOrder Then
                _ribbonConfig.RibbonUpdateOrder(d.Id, d.[Order])
            End If
        End If
        Return d.Id
    End Function

    ''' <summary>
    ''' Order is each label's position in MenuOptions, counting every label, so the list order
    ''' decides the item order within the group. MenuOptions must not be Nothing, because the For
    ''' Each over it would throw.
    ''' </summary>
    Public Sub RibbonAddItems(ByVal GroupId As Integer, ByVal MenuOptions As List(Of String), ByVal ProgramCode As String)
        Dim [Order] As Integer = 0
        For Each label As String In MenuOptions
            '1.Crear Registro de la configuración de la Opción-Menú
            Dim d As New CLS_RibbonConfigurationInfo()
            With d
                ' MenuOptionId is only used on insert. An existing item found by its description
                ' keeps its stored option, and only its Order is checked.
                .MenuOptionId = _ribbonConfig.GetOptionMenu(label, ProgramCode)
                .Descripcion = label
                .ItemType = 2
                .[Order] = [Order]
                .ParentId = GroupId
                .ProgramCode = ProgramCode

                d.Id = _ribbonConfig.RibbonGetElementId(d.ProgramCode, d.ItemType, d.Descripcion, d.ParentId)

            End With
            If d.Id <= 0 Then
                d.Id = InsertChild(d)
            Else
                'Verificar cambios en el orden
                Dim ExistOrder As Integer = _ribbonConfig.RibbonGetFieldValue(d.Id, "Order")

                If d.[Order] <> ExistOrder Then
                    _ribbonConfig.RibbonUpdateOrder(d.Id, d.[Order])
                End If
            End If

            [Order] += 1
        Next
    End Sub

    Public Sub RibbonRemoveEmptyGroups(ByVal PageId As Integer)
        _ribbonConfig.RibbonRemoveEmptyGroups(PageId)
    End Sub

    Public Sub RibbonRemoveMissingItems(ByVal GroupId As Integer, ByVal CurrentOptionsList As List(Of String))
        _ribbonConfig.RibbonRemoveMissingItems(GroupId, CurrentOptionsList)
    End Sub

    Public Sub RibbonFixGroupProgramCode(ByVal PageId As Integer, ByVal ProgramCode As String)
        _ribbonConfig.RibbonFixGroupProgramCode(PageId, ProgramCode)
    End Sub

    ''' <summary>
    ''' Does nothing when no group with this name, page and program code exists. Otherwise it passes
    ''' Nothing as the current options list to the removal call and sets the group's Order to 9999.
    ''' </summary>
    Public Sub RibbonCleanObsoleteGroup(ByVal PageId As Integer, ByVal GroupName As String, ByVal ProgramCode As String)
        Dim d As New CLS_RibbonConfigurationInfo()
        With d
            .Descripcion = GroupName
            .ItemType = 1
            .ParentId = PageId
            .[Order] = 9999
            .ProgramCode = ProgramCode
            d.Id = _ribbonConfig.RibbonGetElementId(d.ProgramCode, d.ItemType, d.Descripcion, d.ParentId)
        End With

        If d.Id > 0 Then
            RibbonRemoveMissingItems(d.Id, Nothing)
            _ribbonConfig.RibbonUpdateOrder(d.Id, d.[Order])
        End If
    End Sub

    Public Function RibbonGetElementById(ByVal Id As Integer) As CLS_RibbonConfigurationInfo
        Try
            Dim Element As CLS_RibbonConfigurationInfo = _ribbonConfig.RibbonGetElementById(Id)

            Return Element
        Catch ex As Exception
            Throw New Exception(String.Format(CoreFoundation.Resources.Msg_Get, ex.Message))
        End Try
    End Function

    Public Function RibbonGetElementId(ByVal RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
        Try
            Dim d As CLS_RibbonConfigurationInfo = RibbonConfigurationInfo
            Dim Id As Integer = _ribbonConfig.RibbonGetElementId(d.ProgramCode, d.ItemType, d.Descripcion, d.ParentId)

            Return Id
        Catch ex As Exception
            Throw New Exception(String.Format(CoreFoundation.Resources.Msg_Get, ex.Message))
        End Try
    End Function

    Public Function FindProgramCodeItem(ByVal ItemId As Integer) As String
        Try
            Dim r As String = _ribbonConfig.FindProgramCodeItem(ItemId)

            Return r
        Catch ex As Exception
            Throw New Exception(String.Format(CoreFoundation.Resources.Msg_Get, ex.Message))
        End Try
    End Function

#End Region

#Region "Saves"

    ''' <summary>
    ''' An Id above 0 updates the parent row; otherwise the row is inserted and the data layer's
    ''' result is returned. A Nothing argument skips both and returns 0.
    ''' </summary>
    Public Function SaveParents(ByVal RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
        Try
            If RibbonConfigurationInfo IsNot Nothing Then
                If RibbonConfigurationInfo.Id > 0 Then
                    Dim RetVal As Integer = _ribbonConfig.UpdateParent(RibbonConfigurationInfo)

                    Return RetVal
                Else
                    Dim RetVal As Integer = _ribbonConfig.InsertParent(RibbonConfigurationInfo)

                    Return RetVal
                End If
            End If
        Catch ex As Exception
            Throw New Exception(String.Format(CoreFoundation.Resources.Msg_Save, ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Unlike SaveParents, there is no Nothing check, so a Nothing argument raises an error inside
    ''' the Try that surfaces wrapped in the save message.
    ''' </summary>
    Public Function SaveChild(ByVal RibbonConfigurationInfo As CLS_RibbonConfigurationInfo) As Integer
        Try
            If (RibbonConfigurationInfo.Id) > 0 Then
                Dim RetVal As Integer = _ribbonConfig.UpdateChild(RibbonConfigurationInfo)

                Return RetVal
            Else
                Dim RetVal As Integer = InsertChild(RibbonConfigurationInfo)

                Return RetVal
            End If
        Catch ex As Exception
            Throw New Exception(String.Format(CoreFoundation.Resources.Msg_Save, ex.Message))
        End Try

    End Function

    Public Sub RibbonRemoveItems(ByVal ListItems As List(Of Integer))
        Try
            ' A Nothing or empty list is a no-op, so the data layer is never called with nothing
            ' to remove.
            If ListItems IsNot Nothing AndAlso ListItems.Count > 0 Then _ribbonConfig.RibbonRemoveItems(ListItems)
        Catch ex As Exception
            Throw New Exception(String.Format(CoreFoundation.Resources.Msg_Delete, ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Same as the overload above, but it also passes the program code to the data layer.
    ''' </summary>
    Public Sub RibbonRemoveItems(ByVal PrograCode As String, ByVal ListItems As List(Of Integer))
        Try
            If ListItems IsNot Nothing AndAlso ListItems.Count > 0 Then _ribbonConfig.RibbonRemoveItems(PrograCode, ListItems)
        Catch ex As Exception
            Throw New Exception(String.Format(CoreFoundation.Resources.Msg_Delete, ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Errors are rewrapped with the delete resource message, keeping only the inner message text.
    ''' </summary>
    Public Sub RibbonRemoveEmtyPagesAndGroups()
        Try
            _ribbonConfig.RibbonRemoveEmtyPagesAndGroups()
        Catch ex As Exception
            Throw New Exception(String.Format(CoreFoundation.Resources.Msg_Delete, ex.Message))
        End Try
    End Sub

#End Region

End Class
End Namespace
