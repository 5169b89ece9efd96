Imports System.ComponentModel
Imports LORVAVEX.MINETRA.CoreFoundation.ICS.EntityObjects

Namespace DORVOVIK.EntityObjects
    ''' <summary>
    ''' Entidad que representa a los permisos en el sistema, siempre pertenece a un sistema de la empresa.
    ''' </summary>
    Public Class CLS_PermissionInfo
        Inherits CLS_KeyValueInfo

#Region "Propiedades de sólo lectura"

#End Region

        ''' <summary>
        ''' Columnas de la tabla de permisos por sistema (PERMISOS99).
        ''' </summary>
        Public Class FieldName
            Public Const TableName As String = "PERMISOS99"
            Public Const Id As String = "ID"
            Public Const Index As String = "PERMISO"
            Public Const Description As String = "DESPERMIT"
            Public Const SystemId As String = "CVESIST"
            Public Const UserDefault As String = "DEFUSR"
            Public Const Group As String = "GRUPO"
        End Class

        ''' <summary>
        ''' Identifica al sistema al cual pertenece este permiso.
        ''' </summary>
        Public Property SystemId() As Int32

        ''' <summary>
        ''' Together with SystemId, this selects a permission in
        ''' CLS_Permission.GetEntityObject(SystemId, Index).
        ''' </summary>
        Public Property Index() As Int32

        ''' <summary>
        ''' Descripción del permiso
        ''' </summary>
        Public Property Description() As String

        ''' <summary>
        ''' Aplicable a permisos de tipo sistema, indica la configuración inicial por defecto de los usuarios recién creados.
        ''' </summary>
        Public Property UserDefault() As Boolean

        ''' <summary>
        ''' Agrupa los permisos en el sistema.
        ''' </summary>
        Public Property Group() As String

    End Class

    ''' <summary>
    ''' Links one user to one group. New instances start as Active.
    ''' </summary>
    Public Class CLS_UserGroupInfo

        Public Sub New()
            State = eState.Active
        End Sub

#Region "Propiedades de sólo lectura"

        ''' <summary>
        ''' In a .NET custom format the '/' is replaced by the current culture's date separator.
        ''' </summary>
        Public ReadOnly Property CreatedOnStr() As String
            Get
                Return CreatedOn.ToString("dd/MM/yyyy")
            End Get
        End Property

        Public ReadOnly Property StateText() As String
            Get
                Select Case State
                    Case eState.Active
                        Return "Activo"
                    Case eState.Inactive
                        Return "Inactivo"
                    Case Else
                        Return "Desconocido"
                End Select
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Values are explicit (Active 1, Inactive 0). StateText shows any other value as
        ''' "Desconocido".
        ''' </summary>
        Public Enum eState
            Active = 1
            Inactive = 0
        End Enum

        Public Property Id() As Int32
        Public Property UserId() As Int32
        Public Property GroupId() As Int32
        Public Property State() As eState
        Public Property CreatedOn() As Date
    End Class

    Public Class CLS_UserGroupFilter
        Public Property UserId() As Int32
        Public Property GroupId() As Int32
    End Class


End Namespace
