' Builds Module records for an installation folder by pairing the product list from
' CheckUpdateProductsFile with the DLLs found in that folder. Each record takes its name and
' version from the DLL's file version resource. GetModules returns every product that has a
' matching DLL, and GetModule looks up one product by name. GlobalProperties holds process-wide
' shared values; FileLog reads LogsPathRoot from it, so that field must be set before anything is
' logged to file.
Imports System.IO
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Business.VerifyModules
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Entities
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Entities.Response
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Enums

Namespace MinetraUpdaterCore.Classes
    Public Class CLS_Funciones

        ''' <summary>
        ''' Walks the product list in order and, for each product, scans every DLL in the folder. A
        ''' product whose exact, case-sensitive "Name.dll" is absent is skipped, and a product
        ''' listed twice yields two modules. An empty folder or an empty list gives an empty list.
        ''' </summary>
        Public Shared Function GetModules(ByVal installationFolderPath As String) As List(Of [Module])
            Dim lstModules As New List(Of [Module])
            Dim modulesInFolder = New DirectoryInfo(installationFolderPath) _
                .GetFiles(searchPattern:="*.dll")

            ' Declared As Object, so the calls on productsFile below are late-bound and resolved
            ' at run time.
            Dim productsFile As Object = New CheckUpdateProductsFile()
            Dim modulesJson = productsFile.GetModulesList()
            For Each m As Product In modulesJson
                For Each f In modulesInFolder
                    If f.Name.Equals(String.Format("{0}.dll", m.Name)) Then
                        Dim fileInfo = FileVersionInfo.GetVersionInfo(f.FullName)
                        ' Name comes from the DLL's FileDescription, not from the product name, so
                        ' it can differ from m.Name.
                        Dim Module_Info = New [Module] With {.Name = fileInfo.FileDescription,
                            .FilesPath = installationFolderPath,
                            .Version = fileInfo.FileVersion,
                            .Executables = m.Executables
                        }
                        ' Result is read at once, so each module's status is obtained before that
                        ' module is added.
                        Module_Info.ProcessStatus = productsFile.ActivarProcessStatus(Module_Info).Result
                        lstModules.Add(Module_Info)
                    End If
                Next
            Next
            Return lstModules
        End Function
        Public Shared Function GetModule(ByVal installationPath As String, moduleName As String) As [Module]
            Dim modulesInFolder = New DirectoryInfo(installationPath) _
                .GetFiles(searchPattern:="*.dll")
            Dim modulesJson = New CheckUpdateProductsFile().GetModulesList()
            ' If no product matches moduleName, m is Nothing and the function returns Nothing.
            Dim m = modulesJson.Find(Function(x) String.Equals(x.Name, moduleName, StringComparison.OrdinalIgnoreCase))
            If m Is Nothing Then Return Nothing
            ' Unlike GetModules, the product here is found ignoring case, and the DLL path uses
            ' the product list's spelling of the name rather than moduleName.
            Dim fileInfo = FileVersionInfo.GetVersionInfo(New FileInfo(Path.Combine(installationPath, $"{m.Name}.dll")).FullName)
            Return New [Module] With {.Name = fileInfo.FileDescription,
                            .FilesPath = installationPath,
                            .Version = fileInfo.FileVersion,
                            .Executables = m.Executables
                        }
        End Function

    End Class
    Public Class GlobalProperties
        Public Shared ServiceStatus As ServiceStatus
        Public Shared ServiceModule As [Module]
        ''' <summary>
        ''' Licenses starts as an empty list; the other fields stay Nothing until assigned.
        ''' </summary>
        Public Shared Licenses As New List(Of String)
        ''' <summary>
        ''' Root under which FileLog creates one dated subfolder per day; it has no default here.
        ''' </summary>
        Public Shared LogsPathRoot As String
        Public Shared RootDownloadPath As String
        Public Shared ServiceName As String
    End Class
End Namespace
