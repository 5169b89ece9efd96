Imports System.ComponentModel
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LicenseService = LORVAVEX.MINETRA.CoreFoundation.MinetraLicenseService

Namespace Chk_Net.BusinessLayer

    ''' <summary>
    ''' Chk_Net's access to the Minetra licence service (the SOAP client MinetraLicenseService.Service,
    ''' at the URL of My.Settings): licences, projects and satellite keys, handed back as
    ''' CHK_NET entity objects. The service decides; nothing here answers in its place. A refusal,
    ''' an empty answer or a call the service does not complete all come back the same way, as
    ''' Nothing, an empty list, False or 0, so each caller goes on to its own message.
    ''' </summary>
    Public Class CLS_LicenseServiceProxy
        Inherits Component

        ''' <summary>
        ''' Which licences the proxy serves: the customer's (CustomService) or the evaluation keys
        ''' of satellites (TRIAL). Both are kept by the one licence service of the settings. None
        ''' is what LicenseServiceActive reports when the service does not answer.
        ''' </summary>
        Public Enum eActiveService
            None
            CustomService
            TRIAL
        End Enum

        Public Property ActiveService As eActiveService = eActiveService.CustomService

        ''' <summary>
        ''' Asks the service for an answer (HelloWorld): ActiveService when it answers, None when
        ''' it does not.
        ''' </summary>
        Public Function LicenseServiceActive() As eActiveService
            Return If(Ask(Function(Service) Service.HelloWorld(), Nothing) Is Nothing, eActiveService.None, ActiveService)
        End Function

        ''' <summary>
        ''' Whether the licence with that serial key may have one more project.
        ''' </summary>
        Public Function CanCreateNewProject(ByVal SerialKey As String) As Boolean
            Return Ask(Function(Service) Service.CanCreateNewProject(SerialKey), False)
        End Function

        ''' <summary>
        ''' The licence with that serial key; Nothing when the service knows none.
        ''' </summary>
        Public Function GetLicense(ByVal SerialKey As String) As CLS_LicenseInfo
            Dim License As LicenseService.CLS_LicenseInfo = Ask(Function(Service) Service.GetLicense(SerialKey), Nothing)
            If License Is Nothing Then Return Nothing
            Return New CLS_LicenseInfo With {
                .Id = License.Id, .SerialKey = If(License.SerialKey, String.Empty), .ClientId = License.ClientId, .CreationDate = License.CreationDate,
                .ExpirationDate = License.ExpirationDate, .MaximumProjects = License.MaximumProjects, .MaximumUsers = License.MaximumUsers,
                .Status = CType(CInt(License.Status), CLS_LicenseInfo.eStatus), .VerificationDate = License.VerificationDate,
                .LicenseType = CType(CInt(License.LicenseType), CLS_LicenseInfo.eType), .LicenseKey = If(License.LicenseKey, String.Empty),
                .Initial = License.HasNeverBeenUsed, .SecurityCode = If(License.SecurityCode, String.Empty), .Email = If(License.Email, String.Empty),
                .SecretQuestion = If(License.SecretQuestion, String.Empty), .SecretAnswer = If(License.SecretAnswer, String.Empty),
                .IsLibrary = License.IsLibrary, .LibraryName = If(License.LibraryName, String.Empty), .Comment = If(License.Comment, String.Empty),
                .IsMaster = License.IsMaster, .ClientType = CType(CInt(License.ClientType), CLS_ClientInfo.eClientType)}
        End Function

        ''' <summary>
        ''' The projects of the licence; an empty list when the service knows none.
        ''' </summary>
        Public Function GetProjects(ByVal SerialKey As String) As List(Of CLS_ProjectInfo)
            Dim Answer = Ask(Function(Service) Service.GetProjects(SerialKey), Nothing)
            If Answer Is Nothing Then Return New List(Of CLS_ProjectInfo)
            Return Answer.Select(AddressOf ToEntity).ToList()
        End Function

        ''' <summary>
        ''' The project with that Id; Nothing when the service knows none.
        ''' </summary>
        Public Function GetProject(ByVal ProjectId As Integer) As CLS_ProjectInfo
            Return ToEntity(Ask(Function(Service) Service.GetProject(ProjectId), Nothing))
        End Function

        ''' <summary>
        ''' Registers a new project of the licence; the Id the service gives it, 0 when it does not
        ''' register it.
        ''' </summary>
        Public Function CreateProject(ByVal ProjectInfo As CLS_ProjectInfo) As Integer
            Return Ask(Function(Service) Service.CreateProject(ToService(ProjectInfo)), 0)
        End Function

        Public Function DeleteProject(ByVal ProjectInfo As CLS_ProjectInfo) As Boolean
            Return DeleteProject(ProjectInfo.Id)
        End Function

        Public Function DeleteProject(ByVal ProjectId As Integer) As Boolean
            Return Ask(Function(Service) Service.DeleteProject(ProjectId), False)
        End Function

        Public Function UpdateProjectVersion(ByVal ProjectId As Integer, ByVal ProductVersion As String) As Boolean
            Return Ask(Function(Service) Service.UpdateProjectVersion(ProjectId, ProductVersion), False)
        End Function

        ''' <summary>
        ''' The server, user and password new projects' databases go to; Nothing when the service
        ''' gives none.
        ''' </summary>
        Public Function GetMinetraConnectionInfo() As CLS_DatabaseConnectionInfo
            Dim Server = Ask(Function(Service) Service.GetMinetraConnectionInfo(), Nothing)
            If Server Is Nothing Then Return Nothing
            Return New CLS_DatabaseConnectionInfo With {.Server = If(Server.Server, String.Empty), .UserName = If(Server.UserName, String.Empty), .Password = If(Server.Password, String.Empty)}
        End Function

        ''' <summary>
        ''' The key as the service keeps it; Nothing when the service does not know it for that
        ''' program.
        ''' </summary>
        Public Function GetSatelliteSerialKey(ByVal ProgramCode As String, ByVal SerialKey As String) As CLS_SatelliteSerialKeyInfo
            Dim Key = Ask(Function(Service) Service.GetSatelliteSerialKey(ProgramCode, SerialKey), Nothing)
            If Key Is Nothing Then Return Nothing
            Return New CLS_SatelliteSerialKeyInfo With {.ProgramCode = Key.ProgramCode, .SerialKey = Key.SerialKey, .CreationDate = Key.CreationDate, .IsActive = Key.IsActive,
                                                        .ExpirationDate = Key.ExpirationDate, .SaleCode = Key.SaleCode, .SaleQuantity = Key.SaleQuantity}
        End Function

        ''' <summary>
        ''' Registers the satellite for the project; True when the service gave the registration an
        ''' id.
        ''' </summary>
        Public Function RegisterSatellite(ByVal ProjectId As Integer, ByVal ProgramCode As String) As Boolean
            Return Ask(Function(Service) Service.RegisterSatellite(ProjectId, ProgramCode), 0L) > 0
        End Function

        Public Function RegisterSatelliteSerialKey(ByVal ProjectId As Integer, ByVal ProgramCode As String, ByVal SerialKey As String) As Boolean
            Return Ask(Function(Service) Service.RegisterSatelliteSerialKey(ProjectId, ProgramCode, SerialKey), False)
        End Function

        Public Function UnregisterSatellite(ByVal ProjectId As Integer, ByVal ProgramCode As String) As Boolean
            Return Ask(Function(Service) Service.UnregisterSatellite(ProjectId, ProgramCode), False)
        End Function

        ''' <summary>
        ''' The service's answer to one question; Refusal when the call does not complete.
        ''' </summary>
        Private Shared Function Ask(Of T)(ByVal Question As Func(Of LicenseService.Service, T), ByVal Refusal As T) As T
            Try
                Using Service As New LicenseService.Service()
                    Return Question(Service)
                End Using
            Catch ex As Exception
                Return Refusal
            End Try
        End Function

        Private Shared Function ToEntity(ByVal Project As LicenseService.CLS_ProjectInfo) As CLS_ProjectInfo
            If Project Is Nothing Then Return Nothing
            Return New CLS_ProjectInfo With {
                .Id = Project.Id, .ClientId = Project.ClientId, .IdSerial = Project.LicenseId,
                .ConfigurationName = If(Project.ConfigurationName, String.Empty), .CreationDate = Project.CreationDate,
                .Comment = If(Project.Comment, String.Empty), .ProjectKey = If(Project.ProjectCode, String.Empty), .ProjectCode = If(Project.ProjectCode, String.Empty),
                .EbookServer = If(Project.EbookServer, String.Empty), .EbookDatabase = If(Project.EbookDatabase, String.Empty),
                .EbookUser = If(Project.EbookUser, String.Empty), .EbookPassword = If(Project.EbookPassword, String.Empty),
                .PasswordServer = If(Project.PasswordServer, String.Empty), .PasswordDatabase = If(Project.PasswordDatabase, String.Empty),
                .PasswordUser = If(Project.PasswordUser, String.Empty), .PasswordPassword = If(Project.PasswordPassword, String.Empty),
                .WelraviaServer = If(Project.WelraviaServer, String.Empty), .WelraviaDatabase = If(Project.WelraviaDatabsase, String.Empty),
                .WelraviaUser = If(Project.WelraviaUser, String.Empty), .WelraviaPassword = If(Project.WelraviaPassword, String.Empty),
                .LibraryCategory = Project.LibraryCategory, .LibraryPrice = Project.LibraryPrice, .LibraryName = If(Project.LibraryName, String.Empty),
                .Exe_Version = Project.ProductVersion, .LicenseObjectId = If(Project.LicenseObjectId, String.Empty), .LicenseSerial = If(Project.SerialKey, String.Empty)}
        End Function

        Private Shared Function ToService(ByVal Project As CLS_ProjectInfo) As LicenseService.CLS_ProjectInfo
            Return New LicenseService.CLS_ProjectInfo With {
                .Id = Project.Id, .ClientId = Project.ClientId, .LicenseId = Project.IdSerial,
                .ConfigurationName = Project.ConfigurationName, .CreationDate = Project.CreationDate, .Comment = Project.Comment,
                .ProjectCode = If(String.IsNullOrEmpty(Project.ProjectKey), Project.ProjectCode, Project.ProjectKey),
                .EbookServer = Project.EbookServer, .EbookDatabase = Project.EbookDatabase, .EbookUser = Project.EbookUser, .EbookPassword = Project.EbookPassword,
                .PasswordServer = Project.PasswordServer, .PasswordDatabase = Project.PasswordDatabase, .PasswordUser = Project.PasswordUser, .PasswordPassword = Project.PasswordPassword,
                .WelraviaServer = Project.WelraviaServer, .WelraviaDatabsase = Project.WelraviaDatabase, .WelraviaUser = Project.WelraviaUser, .WelraviaPassword = Project.WelraviaPassword,
                .LibraryCategory = Project.LibraryCategory, .LibraryPrice = Project.LibraryPrice, .LibraryName = Project.LibraryName,
                .ProductVersion = Project.Exe_Version, .LicenseObjectId = Project.LicenseObjectId, .SerialKey = Project.LicenseSerial}
        End Function

    End Class
End Namespace
