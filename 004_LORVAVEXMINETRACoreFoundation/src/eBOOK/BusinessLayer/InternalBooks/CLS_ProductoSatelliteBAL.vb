Imports System.Data.SqlClient
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports F = LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks.CLS_ProductoSatelliteInfo.Fieldnames

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The products (satellites) installed in the project (book ProductosSatelite), one per name. The
''' DbMinetra variants write and read the same records in DbMinetra, where the table bears the book
''' name and gathers the products of every project.
''' </summary>
Public Class CLS_ProductoSatelliteBAL
    Inherits CLS_InternalBook

    Public Const m_BookName As String = "ProductosSatelite"
    ''' <summary>The project of a product in DbMinetra, which gathers every project's.</summary>
    Private Const ProjectIdColumn As String = "ProjectId"

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Productos satélite instalados"
        End Get
    End Property

    Public Overrides ReadOnly Property Version As String
        Get
            Return "1.0.0"
        End Get
    End Property

    Public Overrides ReadOnly Property FixedHeaderTable As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetTemplateFieldStruct() As CLS_Template_Field_Collection
        Return HeaderFields({F.Name, "Producto", TemplateFieldType.VarChar, 100}, {F.Version, "Versión", TemplateFieldType.VarChar, 50},
                            {F.Description, "Descripción", TemplateFieldType.VarChar, 500}, {F.URL, "Carpeta de descarga", TemplateFieldType.VarChar, 500},
                            {F.ExeFile, "Ejecutable", TemplateFieldType.VarChar, 260}, {F.Icon, "Icono", TemplateFieldType.VarChar, 260},
                            {F.ExpirationDate, "Vencimiento", TemplateFieldType.Date}, {F.InstallationDate, "Instalación", TemplateFieldType.Date},
                            {F.License, "Licencia del producto", TemplateFieldType.VarChar, 100}, {F.TipoInstalacion, "Tipo de instalación", TemplateFieldType.Int},
                            {F.ProductosPorBloquear, "Productos por bloquear", TemplateFieldType.VarChar, 1000}, {F.URLBoletin, "Boletín", TemplateFieldType.VarChar, 500})
    End Function

    Public Function GetProductos() As List(Of CLS_ProductoSatelliteInfo)
        Dim Result As New List(Of CLS_ProductoSatelliteInfo)
        For Each Row As DataRow In Rows().Rows(String.Empty).Rows
            Result.Add(GetEntityObject(Row))
        Next
        Return Result
    End Function

    ''' <summary>
    ''' The products of every project gathered in DbMinetra, as CHK_NET's product status page reads
    ''' them: ProjectId, NombreCorto (the name), ProductName (the description), DateCreated (the
    ''' licence's expiry) and Modulo (the installed version).
    ''' </summary>
    Public Function GetProductosTable() As DataTable
        Return LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT {0}, {1} AS NombreCorto, {2} AS ProductName, {3} AS DateCreated, {4} AS Modulo FROM {5} ORDER BY {0}, {1}",
                                                        ProjectIdColumn, F.Name, F.Description, F.ExpirationDate, F.Version, m_BookName), LORVAVEX.EVRERA.[GLOBAL].CONFIG_CORP.DbMinetraConnectionString)
    End Function

    ''' <summary>
    ''' The product named Name, or Nothing.
    ''' </summary>
    Public Function GetEntityObjectByName(ByVal Name As String) As CLS_ProductoSatelliteInfo
        Dim Table As DataTable = Rows().Rows(F.Name & " = @name", New SqlParameter("@name", If(Name, String.Empty).Trim))
        If Table.Rows.Count = 0 Then Return Nothing
        Return GetEntityObject(Table.Rows(0))
    End Function

    ''' <summary>
    ''' The product of a row with the book's columns (missing columns keep the defaults).
    ''' </summary>
    Public Function GetEntityObject(ByVal Row As DataRow) As CLS_ProductoSatelliteInfo
        Return New CLS_ProductoSatelliteInfo With {
            .Id = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of Integer)(Row, DataLayer.CLS_MAESTRA.KEY_COLUMN),
            .Name = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of String)(Row, F.Name),
            .Version = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of String)(Row, F.Version),
            .Description = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of String)(Row, F.Description),
            .URL = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of String)(Row, F.URL),
            .ExeFile = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of String)(Row, F.ExeFile),
            .Icon = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of String)(Row, F.Icon),
            .ExpirationDate = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of Date)(Row, F.ExpirationDate, Date.MinValue),
            .InstallationDate = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of Date)(Row, F.InstallationDate, Date.MinValue),
            .License = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of String)(Row, F.License),
            .TipoInstalacion = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of Integer)(Row, F.TipoInstalacion),
            .ProductosPorBloquear = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of String)(Row, F.ProductosPorBloquear),
            .URLBoletin = DataLayer.InternalBooks.CLS_BookRowsDAL.Value(Of String)(Row, F.URLBoletin)}
    End Function

    ''' <summary>
    ''' Stores Product over the product of the same name, or as a new one; returns its Id.
    ''' </summary>
    Public Function SaveByName(ByVal Product As CLS_ProductoSatelliteInfo) As Integer
        Return SaveByName(Product, Rows(), ConnectionString, Values(Product))
    End Function

    ''' <summary>
    ''' Writes only the version of the product of the same name (storing it whole when it is new);
    ''' returns its Id.
    ''' </summary>
    Public Function SaveVersionByName(ByVal Product As CLS_ProductoSatelliteInfo) As Integer
        Dim Existing As CLS_ProductoSatelliteInfo = GetEntityObjectByName(Product.Name)
        If Existing Is Nothing Then Return SaveByName(Product)
        Rows().Change(Existing.Id, New Dictionary(Of String, Object) From {{F.Version, Product.Version}})
        Return Existing.Id
    End Function

    ''' <summary>
    ''' As SaveByName, in DbMinetra, among the products of the project ProjectId; needs the
    ''' DbMinetra connection to be up.
    ''' </summary>
    Public Function SaveByNameDbMinetra(ByVal Product As CLS_ProductoSatelliteInfo, ByVal ProjectId As Integer) As Integer
        If LORVAVEX.EVRERA.[GLOBAL].ConnectionExistsDbMinetra <> LORVAVEX.CLS_ENUMERATORS.eBoolean.True Then Throw New Exception("No hay conexión con DbMinetra.")
        Dim Record As Dictionary(Of String, Object) = Values(Product)
        Record.Add(ProjectIdColumn, ProjectId)
        Return SaveByName(Product, Rows(), LORVAVEX.EVRERA.[GLOBAL].CONFIG_CORP.DbMinetraConnectionString, Record, New SqlParameter("@project", ProjectId))
    End Function

    Private Function SaveByName(ByVal Product As CLS_ProductoSatelliteInfo, ByVal Data As DataLayer.InternalBooks.CLS_BookRowsDAL, ByVal Connection As String, ByVal Record As Dictionary(Of String, Object), Optional ByVal Project As SqlParameter = Nothing) As Integer
        If Product Is Nothing OrElse String.IsNullOrWhiteSpace(Product.Name) Then Throw New Exception("El producto no tiene nombre.")
        Dim IsLocal As Boolean = String.Equals(Connection, ConnectionString)
        Dim NameFilter As New SqlParameter("@name", Product.Name.Trim)
        Dim Existing As DataTable = If(IsLocal, Data.Rows(F.Name & " = @name", NameFilter), Data.RowsOn(Connection, F.Name & " = @name AND " & ProjectIdColumn & " = @project", NameFilter, Project))
        If Existing.Rows.Count > 0 Then
            Dim Id As Integer = CInt(Existing.Rows(0)(DataLayer.CLS_MAESTRA.KEY_COLUMN))
            If IsLocal Then Data.Change(Id, Record) Else Data.ChangeOn(Connection, Id, Record)
            Return Id
        End If
        Return If(IsLocal, Data.Add(Record), Data.AddOn(Connection, Record))
    End Function

    Private Function Rows() As DataLayer.InternalBooks.CLS_BookRowsDAL
        Return New DataLayer.InternalBooks.CLS_BookRowsDAL(m_BookName, ConnectionString)
    End Function

    Private Shared Function Values(ByVal Product As CLS_ProductoSatelliteInfo) As Dictionary(Of String, Object)
        Dim DateOrNull = Function(Value As Date) If(Value = Date.MinValue, Nothing, CObj(Value))
        With Product
            Return New Dictionary(Of String, Object) From {
                {F.Name, .Name.Trim}, {F.Version, .Version}, {F.Description, .Description}, {F.URL, .URL}, {F.ExeFile, .ExeFile}, {F.Icon, .Icon},
                {F.ExpirationDate, DateOrNull(.ExpirationDate)}, {F.InstallationDate, DateOrNull(.InstallationDate)}, {F.License, .License},
                {F.TipoInstalacion, .TipoInstalacion}, {F.ProductosPorBloquear, .ProductosPorBloquear}, {F.URLBoletin, .URLBoletin}}
        End With
    End Function
End Class
End Namespace
