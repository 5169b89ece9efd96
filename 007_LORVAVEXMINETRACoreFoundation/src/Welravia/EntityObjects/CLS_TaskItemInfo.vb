Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.Interfaces


Namespace Welravia.EntityObjects


    ''' <summary>
    ''' Entidad estudio - Item
    ''' </summary>
    Public Class CLS_TaskItemInfo


#Region " 1. Fields Definition "

        ''' <summary>
        ''' Stored column names for a task item. They do not always match the property names:
        ''' ExecutionStatus is stored as Run_Status, LastExecution as Last_Run, and the input and
        ''' output variables as Pre_Proc and Post_Proc. TaskList_Id is the same column name as
        ''' CLS_TaskListInfo.FieldName.Id.
        ''' </summary>
        Public Class FieldName

            'Atributos de la entidad
            Public Const TaskListId As String = "TaskList_Id"

            Public Const ItemId As String = "Item_Id"

            Public Const ItemDescription As String = "Item_Desc"

            ''' <summary>
            ''' ItemTypeId, ItemParam and EnabledStatus have no underscore, unlike the other
            ''' columns, so they must be kept exactly as written here.
            ''' </summary>
            Public Const ItemTypeId As String = "ItemTypeId"

            Public Const ItemParam As String = "ItemParam"

            Public Const ItemOrder As String = "Item_Order"

            Public Const NextItemSucc As String = "Next_Item_Succ"

            Public Const NextItemFail As String = "Next_Item_Fail"

            ''' <summary>
            ''' The list record spells this column Enabled_Status and holds it as Boolean, while
            ''' here it has no underscore and the property is Integer.
            ''' </summary>
            Public Const EnabledStatus As String = "EnabledStatus"

            Public Const RunStatus As String = "Run_Status"

            Public Const InputVariables As String = "Pre_Proc"

            Public Const OutputVariables As String = "Post_Proc"

            ''' <summary>
            ''' The LastExecution property starts at Today, the creation date at midnight, not at an
            ''' empty date.
            ''' </summary>
            Public Const LastExecution As String = "Last_Run"

        End Class

#End Region

#Region " 2. Attributes "

        'Atributos de la entidad

        '''<summary>
        ''' Indica el id de la lista de tareas
        '''</summary>
        Public Property TaskListId As Integer

        '''<summary>
        ''' Indica el identificador del Item
        '''</summary>
        Public Property ItemId As Integer

        '''<summary>
        ''' Indica el nombre del Item
        '''</summary>
        Public Property ItemDescription As String = String.Empty

        '''<summary>
        ''' Indica el identificador del tipo de Item
        '''</summary>
        Public Property ItemTypeId As Integer

        '''<summary>
        ''' Indica el parámetro del Item
        '''</summary>
        Public Property ItemParam As String = String.Empty

        '''<summary>
        ''' Indica el orden del Item
        '''</summary>
        Public Property ItemOrder As Integer

        '''<summary>
        ''' Indica el siguiente Item en caso de éxito
        '''</summary>
        Public Property NextItemSucc As Integer

        '''<summary>
        ''' Indica el siguiente Item en caso de fallo
        '''</summary>
        Public Property NextItemFail As Integer

        '''<summary>
        ''' Indica si el Item está habilitado o deshabilitado
        '''</summary>
        Public Property EnabledStatus As Integer

        '''<summary>
        ''' Indica el estado de ejecución del Item
        '''</summary>
        Public Property ExecutionStatus As Integer

        '''<summary>
        ''' Indica la fecha de la última ejecución del Item
        '''</summary>
        Public Property LastExecution As DateTime = Today

        '''<summary>
        ''' Indica las variables de entrada del Item
        '''</summary>
        Public Property InputVariables As String = String.Empty

        '''<summary>
        ''' Indica las variables de salida del Item
        '''</summary>
        Public Property OutputVariables As String = String.Empty

#End Region

    End Class
End Namespace
