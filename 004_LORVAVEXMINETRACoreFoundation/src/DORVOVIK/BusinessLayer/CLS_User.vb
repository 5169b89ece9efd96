Imports MinetraCore.Utils.Settings
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.DORVOVIK.EntityObjects

Namespace DORVOVIK.BusinessLayer

Public Class CLS_User

#Region "private properties"

    ''' <summary>
    ''' This is the data-layer user table, and it holds the connection string shared by this class
    ''' and the relation readers and writers it creates.
    ''' </summary>
    Private _T_User As DataLayer.CLS_User

#End Region


#Region "Constructors"

    Sub New()
        Me._T_User = New DataLayer.CLS_User
    End Sub


    Sub New(ByVal ConnectionString As String)
        Me._T_User = New DataLayer.CLS_User(ConnectionString)
    End Sub

#End Region


#Region "Properties"

    ''' <summary>
    ''' Setting this changes the data-layer connection, which GetGroupsForUser and the relation
    ''' writer in Save also read, so set it before those calls.
    ''' </summary>
    Public Property ConnectionString As String
        Get
            Return Me._T_User.ConnectionString
        End Get
        Set(value As String)
            Me._T_User.ConnectionString = value
        End Set
    End Property

#End Region


#Region "Public Methods"

    Public Function GetEntityObject(UserName As String) As CLS_UserInfo
        Return Me._T_User.GetEntityObject(UserName)
    End Function

    Public Function GetEntityObject(Id As Integer) As CLS_UserInfo
        Return Me._T_User.GetEntityObject(Id)
    End Function

    ''' <summary>
    ''' The flow is validate, then insert when Id is 0 and write each MemberOf row with the new id;
    ''' otherwise it updates and returns the existing Id.
    ''' </summary>
    Public Function Save(UserInfo As CLS_UserInfo) As Integer

        If ConfigurationIsValid(UserInfo) Then

            If UserInfo.Id = 0 Then
                Dim UserId As Integer = 0

                UserId = Me._T_User.Insert(UserInfo)

                If (Not UserInfo.MemberOf Is Nothing) AndAlso (UserInfo.MemberOf.Count > 0) Then
                    Dim T_RelationGroupsUser As New DataLayer.CLS_RelGroupUser(ConnectionString)

                    For Each Group As CLS_RelGroupUserInfo In UserInfo.MemberOf
                        Group.UserId = UserId
                        T_RelationGroupsUser.Insert(Group)
                    Next

                End If

                Return UserId
            Else
                Me._T_User.Update(UserInfo)
                Return UserInfo.Id
            End If
        End If

    End Function

    ''' <summary>
    ''' This throws on a missing entity, then on empty Initials, then on empty Login. It never
    ''' returns False, so callers see only True or an exception.
    ''' </summary>
    Public Function ConfigurationIsValid(UserInfo As CLS_UserInfo) As Boolean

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

    Public Function GetSimpleHelpTable() As DataTable
        Return Me._T_User.GetSimpleHelpTable()
    End Function

    ''' <summary>
    ''' The filter pairs UserId with the active status and goes to a new relation reader on the
    ''' current connection string, asking for that user's active memberships.
    ''' </summary>
    Public Function GetGroupsForUser(UserId As Integer) As List(Of CLS_RelGroupUserInfo)

        Dim Group As CLS_RelGroupUserInfo

        Group = New CLS_RelGroupUserInfo With {
            .UserId = UserId,
            .Status = CLS_RelGroupUserInfo.eStatus.Activo
        }

        Return New DataLayer.CLS_RelGroupUser(Me.ConnectionString).FindBy(Group)

    End Function

    Public Function FindBy(UserInfo As CLS_UserInfo) As List(Of CLS_UserInfo)
        Return Me._T_User.FindBy(UserInfo)
    End Function

    Public Function CreateAdminUser(Name As String, Initials As String, Email As String, UserName As String, Password As String) As Integer

        Dim UserInfo As CLS_UserInfo

        ' Looking up by initials first lets the method run repeatedly: an existing user keeps its
        ' data and only gets the new password.
        UserInfo = Me.GetUser(Initials)

        If UserInfo Is Nothing Then
            'Create a new user.
            UserInfo = New CLS_UserInfo
            UserInfo.ChiefId = 1
            UserInfo.Code = String.Empty
            UserInfo.Days = "1111111"
            UserInfo.Email = Email
            UserInfo.FinalDay = 31

            With UserInfo

                ' Here the day ends at 23:59:59, and the membership below is tied by GroupId 1
                ' rather than by a group key.
                .FinalHour = New Date(Now.Year, Now.Month, Now.Day, 23, 59, 59)
                .InitialDay = 1
                .InitialHour = New Date(Now.Year, Now.Month, Now.Day, 0, 0, 0)
                .Initials = Initials
                .Level = 1
                .Login = UserName
                .MemberOf = New List(Of CLS_RelGroupUserInfo)
                .MemberOf.Add(New CLS_RelGroupUserInfo() With {
                              .CreateDate = Microsoft.VisualBasic.Now,
                              .CreateUser = 1,
                              .GroupId = 1,
                              .Status = CLS_RelGroupUserInfo.eStatus.Activo
                              })
                .Name = Name
                .Password = Password
                .PositionId = 1
                .UseMail = True

            End With

        Else

            ' For an existing user the name, email, login and groups passed in are ignored; Save
            ' then updates the record as long as the found Id is not 0.
            UserInfo.Password = Password

        End If

        ' This returns the new id after an insert or the existing Id after an update.
        Return Me.Save(UserInfo)

    End Function

    Public Function GetUser(ByVal Initials As String) As CLS_UserInfo

        Dim User As CLS_UserInfo = Nothing

        ' The filter entity has only Initials set; the first match is returned, or Nothing when
        ' the list is Nothing or empty.
        Dim Users As List(Of CLS_UserInfo) = Me.FindBy(New CLS_UserInfo() With {.Initials = Initials})

        If (Not Users Is Nothing) AndAlso (Users.Count > 0) Then
            User = Users(0)
        End If

        Return User

    End Function

#End Region

End Class
End Namespace
