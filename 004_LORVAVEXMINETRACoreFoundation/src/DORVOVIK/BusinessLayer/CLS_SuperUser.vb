Imports MinetraCore.Utils.Settings
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.DataLayer

Namespace DORVOVIK.BusinessLayer

Public Class CLS_SuperUser

#Region "Private Properties"

    ''' <summary>
    ''' This object holds the connection string and performs the superuser inserts, updates and
    ''' searches; the constructor creates it, and the second constructor passes the string through.
    ''' </summary>
    Private _T_SuperUsuario As DataLayer.CLS_SuperUser

#End Region


#Region "Constructors"

    Sub New()
        Me._T_SuperUsuario = New DataLayer.CLS_SuperUser
    End Sub

    Sub New(ConnectionString As String)
        Me._T_SuperUsuario = New DataLayer.CLS_SuperUser(ConnectionString)
    End Sub

#End Region


#Region "Properties"

    Public Property ConnectionString As String
        Get
            Return Me._T_SuperUsuario.ConnectionString
        End Get
        Set(value As String)
            Me._T_SuperUsuario.ConnectionString = value
        End Set
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' An Id of 0 means insert and any other Id means update; group memberships are written only on
    ''' insert, and an update leaves MemberOf unwritten.
    ''' </summary>
    Public Function Save(UserInfo As CLS_SuperUserInfo, ByVal License As String) As Integer

        ' ConfigurationIsValid either returns True or throws, so an invalid entity leaves this
        ' method through an exception.
        If ConfigurationIsValid(UserInfo) Then

            If UserInfo.Id = 0 Then

                Dim UserId As Integer = 0

                ' The id returned by the insert is needed before the membership rows, which
                ' reference it, can be written.
                UserId = Me._T_SuperUsuario.Insert(UserInfo, License)

                If (Not UserInfo.MemberOf Is Nothing) AndAlso (UserInfo.MemberOf.Count > 0) Then

                    ' The relation writer is opened on this object's current ConnectionString, so
                    ' the user and its memberships target the same database.
                    Dim T_RelationGroupsUser As New DataLayer.CLS_RelGroupUser(ConnectionString)

                    For Each Group As CLS_RelGroupUserInfo In UserInfo.MemberOf

                        ' Each membership is stamped with the new id in place, so the caller's
                        ' MemberOf list ends up carrying that id too.
                        Group.UserId = UserId

                        T_RelationGroupsUser.Insert(Group, License)

                    Next

                End If

                Return UserId

            Else

                Me._T_SuperUsuario.Update(UserInfo)

                Return UserInfo.Id

            End If

        End If

    End Function


    ''' <summary>
    ''' The checks run in order: missing entity, then empty initials, then empty login. The first
    ''' failure throws with its message and nothing is saved.
    ''' </summary>
    Public Function ConfigurationIsValid(UserInfo As CLS_SuperUserInfo) As Boolean

        If UserInfo Is Nothing Then
            Throw New Exception("CLS_Usuario: A User entity must be defined before save.")
        End If

        If String.IsNullOrEmpty(UserInfo.Initials) Then
            Throw New Exception("CLS_Usuario: User initials must be defined before save.")
        End If

        If String.IsNullOrEmpty(UserInfo.Login) Then
            Throw New Exception("CLS_Usuario: User login must be defined before save.")
        End If

        Return True

    End Function

    Public Function CreateSuperUser(Name As String, Initials As String, Email As String, Telefono As String, UserName As String, Password As String, License As String) As Integer

        Dim UserInfo As CLS_SuperUserInfo = Nothing

        ' UserInfo was just set to Nothing, so a new record is always built, and Save always takes
        ' the insert path because Id is 0.
        If UserInfo Is Nothing Then

            'Create a new user.
            UserInfo = New CLS_SuperUserInfo
            UserInfo.Id = 0
            UserInfo.ChiefId = 1
            UserInfo.Code = String.Empty
            UserInfo.Days = "1111111"
            UserInfo.Email = Email
            UserInfo.FinalDay = 31

            With UserInfo

                ' Today's date at 23:59:00, paired with 00:00:00 below, covers the day up to its
                ' last minute.
                .FinalHour = New Date(Now.Year, Now.Month, Now.Day, 23, 59, 0)
                .InitialDay = 1
                .InitialHour = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
                .Initials = Initials
                .Level = 1
                .Login = UserName
                .MemberOf = New List(Of CLS_RelGroupUserInfo)
                ' The administrator membership is named by ClaveGroup, and its UserId stays unset
                ' until Save fills it in after the insert.
                .MemberOf.Add(New CLS_RelGroupUserInfo() With {
                              .CreateDate = Microsoft.VisualBasic.Now,
                              .CreateUser = 1,
                              .ClaveGroup = "Administrador",
                              .Status = CLS_RelGroupUserInfo.eStatus.Activo
                              })
                .Name = Name
                .Password = Password
                .PositionId = 1
                .Telefono = Telefono
                .UseMail = True

            End With

        End If

        Return Me.Save(UserInfo, License)

    End Function

    Public Function GetUser(ByVal Initials As String) As CLS_SuperUserInfo

        Dim User As CLS_SuperUserInfo = Nothing

        ' The only field set on the search entity is Initials; with several matches just the first
        ' is returned, and with none the result is Nothing.
        Dim Users As List(Of CLS_SuperUserInfo) = Me.FindBy(New CLS_SuperUserInfo() With {.Initials = Initials})

        If (Not Users Is Nothing) AndAlso (Users.Count > 0) Then
            User = Users(0)
        End If

        Return User

    End Function

    Public Function FindBy(UserInfo As CLS_SuperUserInfo) As List(Of CLS_SuperUserInfo)

        Return Me._T_SuperUsuario.FindBy(UserInfo)

    End Function

#End Region

End Class
End Namespace
