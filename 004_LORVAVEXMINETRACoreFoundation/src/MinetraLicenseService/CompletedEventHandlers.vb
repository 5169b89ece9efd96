Option Strict Off
Option Explicit On

Namespace MinetraLicenseService
    
    ''' <summary>
    ''' Completion handler for the HelloWorld call of the licence service client. sender is the
    ''' object that raised the event and e carries the outcome of that one call. Every delegate in
    ''' this namespace has this same shape, one per operation. A handler must be declared for the
    ''' exact e type of its own operation, because distinct delegate types are not interchangeable
    ''' even when their signatures look alike.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub HelloWorldCompletedEventHandler(ByVal sender As Object, ByVal e As HelloWorldCompletedEventArgs)
    
    ''' <summary>
    ''' GetLicenseOwner completions. Because sender is typed As Object, one handler method can serve
    ''' several client instances and tell them apart by comparing sender.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetLicenseOwnerCompletedEventHandler(ByVal sender As Object, ByVal e As GetLicenseOwnerCompletedEventArgs)
    
    ''' <summary>
    ''' CreateProject completions. The args type is named after the same operation as the delegate,
    ''' so renaming an operation means renaming both together.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub CreateProjectCompletedEventHandler(ByVal sender As Object, ByVal e As CreateProjectCompletedEventArgs)
    
    ''' <summary>
    ''' UpdateProjectVersion completions. This pairs with the CreateProject handler above, but each
    ''' is wired to its own event.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub UpdateProjectVersionCompletedEventHandler(ByVal sender As Object, ByVal e As UpdateProjectVersionCompletedEventArgs)
    
    ''' <summary>
    ''' GetProjects completions. The result reaches the handler only through e; the delegate itself
    ''' returns nothing to the caller.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetProjectsCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectsCompletedEventArgs)
    
    ''' <summary>
    ''' GetLicense completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As GetLicenseCompletedEventArgs)
    
    ''' <summary>
    ''' CanCreateNewProject completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub CanCreateNewProjectCompletedEventHandler(ByVal sender As Object, ByVal e As CanCreateNewProjectCompletedEventArgs)
    
    ''' <summary>
    ''' VerifyLicenseExpiration completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub VerifyLicenseExpirationCompletedEventHandler(ByVal sender As Object, ByVal e As VerifyLicenseExpirationCompletedEventArgs)
    
    ''' <summary>
    ''' SaveSecurityInfo and RecoverSecurityCode (next) have separate handler types even though they
    ''' look like a matching pair of operations.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub SaveSecurityInfoCompletedEventHandler(ByVal sender As Object, ByVal e As SaveSecurityInfoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub RecoverSecurityCodeCompletedEventHandler(ByVal sender As Object, ByVal e As RecoverSecurityCodeCompletedEventArgs)
    
    ''' <summary>
    ''' GetMinetraConnectionInfo and GetDatabaseUse completions follow.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetMinetraConnectionInfoCompletedEventHandler(ByVal sender As Object, ByVal e As GetMinetraConnectionInfoCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetDatabaseUseCompletedEventHandler(ByVal sender As Object, ByVal e As GetDatabaseUseCompletedEventArgs)
    
    ''' <summary>
    ''' The next three handlers cover DeleteProject, GetProject and GetProjectByCode. Each needs its
    ''' own handler signature.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub DeleteProjectCompletedEventHandler(ByVal sender As Object, ByVal e As DeleteProjectCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetProjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetProjectByCodeCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectByCodeCompletedEventArgs)
    
    ''' <summary>
    ''' LoadBlacklist and LoadBlacklistIndividual (next) are separate operations with separate args
    ''' types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub LoadBlacklistCompletedEventHandler(ByVal sender As Object, ByVal e As LoadBlacklistCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub LoadBlacklistIndividualCompletedEventHandler(ByVal sender As Object, ByVal e As LoadBlacklistIndividualCompletedEventArgs)
    
    ''' <summary>
    ''' ExistsRFC and ListasRFC completions. The names are used exactly as the operations are named.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub ExistsRFCCompletedEventHandler(ByVal sender As Object, ByVal e As ExistsRFCCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub ListasRFCCompletedEventHandler(ByVal sender As Object, ByVal e As ListasRFCCompletedEventArgs)
    
    ''' <summary>
    ''' CreateDemoLicense completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub CreateDemoLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As CreateDemoLicenseCompletedEventArgs)
    
    ''' <summary>
    ''' The satellite handlers start here: GetSatelliteSerialKey, RegisterSatellite,
    ''' UnregisterSatellite, SatelliteSerialIsValidForRegister and RegisterSatelliteSerialKey. Each
    ''' has its own args type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetSatelliteSerialKeyCompletedEventHandler(ByVal sender As Object, ByVal e As GetSatelliteSerialKeyCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub RegisterSatelliteCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterSatelliteCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub UnregisterSatelliteCompletedEventHandler(ByVal sender As Object, ByVal e As UnregisterSatelliteCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub SatelliteSerialIsValidForRegisterCompletedEventHandler(ByVal sender As Object, ByVal e As SatelliteSerialIsValidForRegisterCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub RegisterSatelliteSerialKeyCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterSatelliteSerialKeyCompletedEventArgs)
    
    ''' <summary>
    ''' GetProjectSerialKey completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetProjectSerialKeyCompletedEventHandler(ByVal sender As Object, ByVal e As GetProjectSerialKeyCompletedEventArgs)
    
    ''' <summary>
    ''' GetTrainingSatellites and CreateTrainingProject completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetTrainingSatellitesCompletedEventHandler(ByVal sender As Object, ByVal e As GetTrainingSatellitesCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub CreateTrainingProjectCompletedEventHandler(ByVal sender As Object, ByVal e As CreateTrainingProjectCompletedEventArgs)
    
    ''' <summary>
    ''' The version and download handlers follow: GetObtenerVersion, GetVersionByLicenseAndProject
    ''' and GetObtenerUrlDescarga.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetObtenerVersionCompletedEventHandler(ByVal sender As Object, ByVal e As GetObtenerVersionCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetVersionByLicenseAndProjectCompletedEventHandler(ByVal sender As Object, ByVal e As GetVersionByLicenseAndProjectCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetObtenerUrlDescargaCompletedEventHandler(ByVal sender As Object, ByVal e As GetObtenerUrlDescargaCompletedEventArgs)
    
    ''' <summary>
    ''' The folio handlers follow: GetFoliosLicense, SetFoliosLicense and GetFoliosDescargados.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetFoliosLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As GetFoliosLicenseCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub SetFoliosLicenseCompletedEventHandler(ByVal sender As Object, ByVal e As SetFoliosLicenseCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetFoliosDescargadosCompletedEventHandler(ByVal sender As Object, ByVal e As GetFoliosDescargadosCompletedEventArgs)
    
    ''' <summary>
    ''' SaveInfoCambioCFDI33 completions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub SaveInfoCambioCFDI33CompletedEventHandler(ByVal sender As Object, ByVal e As SaveInfoCambioCFDI33CompletedEventArgs)
    
    ''' <summary>
    ''' GetTellMeProjects and RegisterTellMe (next) are the last two operations with completion
    ''' handlers in this namespace.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub GetTellMeProjectsCompletedEventHandler(ByVal sender As Object, ByVal e As GetTellMeProjectsCompletedEventArgs)
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3761.0")>  _
    Public Delegate Sub RegisterTellMeCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterTellMeCompletedEventArgs)
    
End Namespace
