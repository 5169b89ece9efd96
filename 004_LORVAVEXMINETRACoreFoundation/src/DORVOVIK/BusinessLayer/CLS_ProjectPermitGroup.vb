Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.DataLayer

Namespace DORVOVIK.BusinessLayer

Public Class CLS_ProjectPermitGroup

#Region "Private properties"

    ''' <summary>
    ''' Both lookups are passed to this data-layer object, which the constructor builds and which
    ''' also holds the connection string.
    ''' </summary>
    Private _T_PermisoProyectoGrupo As DataLayer.CLS_ProjectPermitGroup

#End Region


#Region "Constructors"

    Sub New()
        Me._T_PermisoProyectoGrupo = New DataLayer.CLS_ProjectPermitGroup
    End Sub

#End Region


#Region "Properties"

    ''' <summary>
    ''' This delegates to the data-layer object, so the value set here decides which database both
    ''' lookups query.
    ''' </summary>
    Public Property ConnectionString As String
        Get
            Return _T_PermisoProyectoGrupo.ConnectionString
        End Get
        Set(value As String)
            _T_PermisoProyectoGrupo.ConnectionString = value
        End Set
    End Property

#End Region


#Region "Public Methods"

    Public Function GetProjectPermissions(GroupCode As String) As Hashtable
        Return Me._T_PermisoProyectoGrupo.GetProjectPermissions(GroupCode)
    End Function

    ''' <summary>
    ''' This looks up by project key rather than by group code, and the table comes back from the
    ''' data layer unchanged.
    ''' </summary>
    Public Function GetPermissionsByProject(ProjectKey As String) As Hashtable
        Return Me._T_PermisoProyectoGrupo.GetPermissionsByProject(ProjectKey)
    End Function

#End Region

End Class
End Namespace
