Imports System.IO
Imports System.Web.Script.Serialization
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Business.Persistence
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Entities
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Entities.Response
Imports LORVAVEX.MINETRA.CoreFoundation.MinetraUpdaterCore.Enums

Namespace MinetraUpdaterCore.Business.VerifyModules

    ''' <summary>
    ''' Reads the updater's products file, a JSON array of products
    ''' ([{"Name":"Welravia","Executables":[{"Name":"Welravia","ExecutableType":"Module"}]}]),
    ''' kept in the updater's data folder.
    ''' </summary>
    Public Class CheckUpdateProductsFile

        Public Const FileName As String = "Products.json"

        Private ReadOnly productsPath As String
        Private ReadOnly instancesFile As Instances

        Public Sub New()
            Me.New(Path.Combine(Instances.DataFolder, FileName), New Instances())
        End Sub

        Public Sub New(ByVal productsPath As String, ByVal instancesFile As Instances)
            Me.productsPath = productsPath
            Me.instancesFile = instancesFile
        End Sub

        ''' <summary>
        ''' The products in the file's order; an empty list while there is no file.
        ''' </summary>
        Public Function GetModulesList() As List(Of Product)
            If Not File.Exists(productsPath) Then Return New List(Of Product)
            Dim products = New JavaScriptSerializer().Deserialize(Of List(Of Product))(File.ReadAllText(productsPath))
            Return If(products, New List(Of Product))
        End Function

        ''' <summary>
        ''' The status recorded for the module (same name, installed in the same folder) in the
        ''' instances file; Unprocessed when it was never recorded.
        ''' </summary>
        Public Function ActivarProcessStatus(ByVal moduleInfo As [Module]) As Task(Of ProcessStatus)
            Return Task.Run(Function()
                                For Each installation In instancesFile.Deserialize()
                                    If installation.Modules Is Nothing Then Continue For
                                    Dim recorded = installation.Modules.Find(Function(m) String.Equals(m.Name, moduleInfo.Name, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(m.FilesPath, moduleInfo.FilesPath, StringComparison.OrdinalIgnoreCase))
                                    If recorded IsNot Nothing Then Return recorded.ProcessStatus
                                Next
                                Return ProcessStatus.Unprocessed
                            End Function)
        End Function

    End Class
End Namespace
