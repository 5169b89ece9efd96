Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.Interfaces


Namespace Welravia.EntityObjects
    ''' <summary>
    ''' Task list header record. Every property is marked ReadOnly(True) and Browsable(True), so a
    ''' PropertyGrid shows each value but does not let the user edit it. Code can still set all of
    ''' them through the public setters. DisplayName gives the label shown in place of the property
    ''' name.
    ''' </summary>
    Public Class CLS_TaskListInfo


#Region " 1. Fields Definition "

        ''' <summary>
        ''' Stored column names for a task list. Id is stored as TaskList_Id, the same name the
        ''' items use for their parent list, and Name as TaskList_Name. Other names also differ from
        ''' the properties, for example CreationDate is Create_Date and IsSilenceMode is
        ''' Silence_Mode.
        ''' </summary>
        Public Class FieldName

            'Atributos de la entidad
            Public Const Id As String = "TaskList_Id"

            Public Const Code As String = "Code"

            Public Const Name As String = "TaskList_Name"

            Public Const Description As String = "Description"

            ''' <summary>
            ''' This column has an underscore here but is EnabledStatus in the item columns. The
            ''' property is Boolean here and Integer on items.
            ''' </summary>
            Public Const EnabledStatus As String = "Enabled_Status"

            Public Const CreationDate As String = "Create_Date"

            Public Const CreationUser As String = "Create_User"

            ''' <summary>
            ''' There is one step value per list record, so a list holds only a single position in
            ''' its run.
            ''' </summary>
            Public Const CurrentStep As String = "Current_Step"

            ''' <summary>
            ''' The property defaults to False, so a new list runs with the user interaction screen
            ''' unless this is set.
            ''' </summary>
            Public Const IsSilenceMode As String = "Silence_Mode"

        End Class

#End Region


#Region " 2. Attributes "

        '''<summary>
        ''' Indica el id de la lista de tareas
        '''</summary>
        <ComponentModel.ReadOnly(True)>
        <ComponentModel.Bindable(True)>
        <ComponentModel.DesignOnly(False)>
        <ComponentModel.Browsable(True)>
        <ComponentModel.Category("Data")>
        <ComponentModel.DisplayName("Id")>
        <ComponentModel.Description("Indica el id de la lista de tareas")>
        Public Property Id As Integer

        '''<summary>
        ''' Indica la clave de la tarea
        '''</summary>
        <ComponentModel.Bindable(True)>
        <ComponentModel.DesignOnly(False)>
        <ComponentModel.Category("Data")>
        <ComponentModel.ReadOnly(True)>
        <ComponentModel.Browsable(True)>
        <ComponentModel.Description("Indica la clave de la tarea")>
        <ComponentModel.DisplayName("Clave")>
        Public Property Code As String = String.Empty


        '''<summary>
        ''' Indica el nombre de la lista de tareas
        '''</summary>
        <ComponentModel.DesignOnly(False)>
        <ComponentModel.ReadOnly(True)>
        <ComponentModel.Browsable(True)>
        <ComponentModel.Category("Data")>
        <ComponentModel.DisplayName("Nombre")>
        <ComponentModel.Description("Indica el nombre de la lista de tareas")>
        <ComponentModel.Bindable(True)>
        Public Property Name As String = String.Empty

        '''<summary>
        ''' Indica la descripcion de la lista de tareas
        '''</summary>
        <ComponentModel.Browsable(True)>
        <ComponentModel.Category("Data")>
        <ComponentModel.DisplayName("Descripcion")>
        <ComponentModel.ReadOnly(True)>
        <ComponentModel.Bindable(True)>
        <ComponentModel.DesignOnly(False)>
        <ComponentModel.Description("Indica la descripción de la lista de tareas")>
        Public Property Description As String = String.Empty

        '''<summary>
        ''' Indica si la lista está habilitada o deshabilitada
        '''</summary>
        <ComponentModel.DisplayName("Activa")>
        <ComponentModel.Bindable(True)>
        <ComponentModel.ReadOnly(True)>
        <ComponentModel.DesignOnly(False)>
        <ComponentModel.Category("Data")>
        <ComponentModel.Description("Indica si la lista está habilitada o deshabilitada")>
        <ComponentModel.Browsable(True)>
        Public Property EnabledStatus As Boolean

        '''<summary>
        ''' Indica la fecha de creación de la lista de tareas
        '''</summary>
        <ComponentModel.ReadOnly(True)>
        <ComponentModel.Browsable(True)>
        <ComponentModel.DesignOnly(False)>
        <ComponentModel.DisplayName("FechaCreacion")>
        <ComponentModel.Description("Indica la fecha de creación de la lista de tareas")>
        <ComponentModel.Category("Data")>
        <ComponentModel.Bindable(True)>
        Public Property CreationDate As Date

        '''<summary>
        ''' Indica el usuario que creó la lista de tareas
        '''</summary>
        <ComponentModel.Category("Data")>
        <ComponentModel.Browsable(True)>
        <ComponentModel.Bindable(True)>
        <ComponentModel.ReadOnly(True)>
        <ComponentModel.DesignOnly(False)>
        <ComponentModel.DisplayName("UsuarioCreacion")>
        <ComponentModel.Description("Indica el usuario que creó la lista de tareas")>
        Public Property CreationUser As String = String.Empty

        '''<summary>
        ''' Indica el paso en el cual está la ejecución de la lista de tareas
        '''</summary>
        <ComponentModel.Browsable(True)>
        <ComponentModel.ReadOnly(True)>
        <ComponentModel.Bindable(True)>
        <ComponentModel.DesignOnly(False)>
        <ComponentModel.Description("Indica el paso en el cual se encuentra la ejecución de la lista de tareas")>
        <ComponentModel.Category("Data")>
        <ComponentModel.DisplayName("PasoActual")>
        Public Property CurrentStep As Integer

        '''<summary>
        ''' Indica si la lista de tareas debe ejecutarse o no en Silencioso
        '''</summary>
        <ComponentModel.Bindable(True)>
        <ComponentModel.Description("Indica si la lista de tareas debe ejecutarse sin la pantalla de interacción con el usuario.")>
        <ComponentModel.DisplayName("ModoSilecionso")>
        <ComponentModel.Category("Data")>
        <ComponentModel.Browsable(True)>
        <ComponentModel.ReadOnly(True)>
        <ComponentModel.DesignOnly(False)>
        Public Property IsSilenceMode As Boolean = False

#End Region

    End Class

End Namespace
