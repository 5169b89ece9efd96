Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CORP.EntityObjects

Namespace DORVOVIK.BusinessLayer
Public Class CLS_ProjectPermit

    ''' <summary>
    ''' Every public method forwards to this data-layer object, which the constructor creates once
    ''' per instance and never replaces.
    ''' </summary>
    Private _T_PermisoProyecto As DataLayer.CLS_ProjectPermit

#Region "Constructors"

    Sub New()
        Me._T_PermisoProyecto = New DataLayer.CLS_ProjectPermit
    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' Reads and writes go straight to the data-layer object, and this class has no constructor
    ''' that takes a connection string, so callers must set this before any query.
    ''' </summary>
    Public Property ConnectionString As String
        Get
            Return _T_PermisoProyecto.ConnectionString
        End Get
        Set(value As String)
            _T_PermisoProyecto.ConnectionString = value
        End Set
    End Property
#End Region


#Region "Public Methods"

    Public Function GetProjectPermitions(Iniciales As String) As Hashtable

        Return _T_PermisoProyecto.GetProjectPermitions(Iniciales)

    End Function

    Public Function SaveProjectPermitions(Iniciales As String, ProjectPermitions As Hashtable) As Boolean

        Return _T_PermisoProyecto.SaveProjectPermitions(Iniciales, ProjectPermitions)

    End Function

    Public Function GetProjectPermitionsDbMinetra(Iniciales As String) As List(Of (Codigo As String, PermisoAdministrador As Boolean, PermisoUsuario As Integer))

        Return _T_PermisoProyecto.GetProjectPermitionsDbMinetra(Iniciales)

    End Function

    Public Function GetProjectPermissions(Iniciales As String) As List(Of CLS_ProjectPermission_Info)

        Return Me._T_PermisoProyecto.GetProjectPermissions(Iniciales)

    End Function

    ''' <summary>
    ''' Denies access only when initials are given, ProjectId is positive, a non-empty table comes
    ''' back and its entry for ProjectId is false; every other case returns True.
    ''' </summary>
    Public Function UserHasPermitionToProject(Iniciales As String, ProjectId As Integer) As Boolean

        If (Not String.IsNullOrEmpty(Iniciales)) AndAlso (ProjectId > 0) Then

            Dim ProjectPermitions As Hashtable = Me.GetProjectPermitions(Iniciales)

            ' Example: for ProjectId 5, a table holding 5 → False returns False. An empty or
            ' Nothing table returns True, and so does ProjectId 0, which skips the lookup.
            If (Not ProjectPermitions Is Nothing) AndAlso (ProjectPermitions.Keys.Count > 0) AndAlso (Not ProjectPermitions(ProjectId)) Then
                Return False
            End If

        End If

        Return True

    End Function

#End Region


End Class
End Namespace
