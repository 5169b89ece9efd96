' Business-layer wrapper for directory configuration records of an internal book. Most methods
' pass straight to a data-access object created with each instance, so the ConnectionString set
' here is the one every data call uses. Save validates a record, then inserts or updates it
' depending on its Id. GetOrInstallDefaultDirectory finds the system default directory or, when it
' is missing, makes sure its backing book exists and then inserts a default record. The class also
' reports constant book metadata and a five-field entry template through IInternalBook.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace eBook.BusinessLayer.InternalBooks
Public Class CLS_ContactDirectoryConfigBAL
    Inherits CLS_InternalBook
    Implements IInternalBook

#Region "Variables"
    Public Const m_BookName As String = "iDirectoryConfig"
    Public Const m_BookDescription As String = "Configuracion de Directorios"
    Public Const m_Version As String = "4.2.0.0"

    ''' <summary>
    ''' One data-access object per instance. ConnectionString stores its value here, and
    ''' GetOrInstallDefaultDirectory copies it to the other objects it builds.
    ''' </summary>
    Private DAL As New CLS_ContactDirectoryConfigDAL
    ''' <summary>
    ''' GetDefaultDirectoryConfig and GetOrInstallDefaultDirectory repeat this text as a literal
    ''' rather than reading this constant, so a change here must be made there as well.
    ''' </summary>
    Public Const m_DefaultDirectory As String = "iDirectorioSistema"
    ''' <summary>
    ''' Reported to callers through FixedHeaderTable.
    ''' </summary>
    Public Const m_FixedTableName As Boolean = True
#End Region

#Region "Properties"
    ''' <summary>
    ''' Has no backing field of its own and reads and writes the value held by DAL, so it must be
    ''' set before any data method is called.
    ''' </summary>
    Public Property ConnectionString As String
        Get
            Return Me.DAL.ConnectionString
        End Get
        Set(value As String)
            Me.DAL.ConnectionString = value
        End Set
    End Property

#End Region

#Region "Functions"

    Public Function GetDirectoryConfig(Row As DataRow) As CLS_ContactDirectoryConfigInfo
        Return DAL.GetDirectoryConfig(Row)
    End Function

    Public Function GetDirectoryConfig(Id As Int32) As CLS_ContactDirectoryConfigInfo
        Return DAL.GetDirectoryConfig(Id)
    End Function

    Public Function GetDirectoryConfig(Code As String) As CLS_ContactDirectoryConfigInfo
        Return DAL.GetDirectoryConfig(Code)
    End Function

    Public Function ConfigurationIsValid(ConfigurationInfo As CLS_ContactDirectoryConfigInfo) As Boolean
        Return Me.DAL.ConfigurationIsValid(ConfigurationInfo)
    End Function

    Public Function Delete(ConfigurationID As Integer) As Integer
        Return DAL.Delete(ConfigurationID)
    End Function

    Public Function GetId(DirectoryCode As String) As Integer
        Return DAL.GetId(DirectoryCode)
    End Function

    Public Function GetSimpleHelpTable() As DataTable
        Return DAL.GetSimpleHelpTable
    End Function

    Public Function FindBy(DirectoryConfigInfo As CLS_ContactDirectoryConfigInfo) As List(Of CLS_ContactDirectoryConfigInfo)
        Return Me.DAL.FindBy(DirectoryConfigInfo)
    End Function

    ''' <summary>
    ''' Returns whatever Insert or Update returns. A Nothing argument or a record that fails
    ''' ConfigurationIsValid leaves through Exit Function, which returns the Integer default 0
    ''' without touching the database.
    ''' </summary>
    Public Function Save(DirectoryConfigurationInfo As CLS_ContactDirectoryConfigInfo) As Integer
        Try

            If DirectoryConfigurationInfo Is Nothing Then Exit Function
            If Not Me.ConfigurationIsValid(DirectoryConfigurationInfo) Then Exit Function
            ' Only an Id of exactly 0 counts as new. For example, Id 7 or Id -1 both go to Update.
            If DirectoryConfigurationInfo.Id = 0 Then
                Return DAL.Insert(DirectoryConfigurationInfo)
            Else
                Return DAL.Update(DirectoryConfigurationInfo)
            End If
        Catch ex As Exception
            Console.WriteLine(String.Format("{0}", ex.Message))
            Throw New Exception(ex.Message)
        End Try
    End Function

    Function GetDefaultDirectoryConfig() As CLS_ContactDirectoryConfigInfo
        Return Me.GetDirectoryConfig("iDirectorioSistema")
    End Function

    ''' <summary>
    ''' Returns the Id of the existing default record when it is above 0. Otherwise it resolves or
    ''' creates the backing book and inserts a new default record pointing to it, returning the
    ''' Insert result. An existing record with Id 0 also falls through to an insert.
    ''' </summary>
    Function GetOrInstallDefaultDirectory() As Integer
        Dim l_DirectoryInfo As CLS_ContactDirectoryConfigInfo = Me.DAL.GetDirectoryConfig("iDirectorioSistema")
        If l_DirectoryInfo IsNot Nothing Then
            If l_DirectoryInfo.Id > 0 Then
                Return l_DirectoryInfo.Id
            End If
        End If

        ' Given the same connection string so the book lookup runs against the database the DAL
        ' uses.
        Dim BOOKDAL As New DataLayer.CLS_Conf_Bloq With {.ConnectionString = Me.ConnectionString}
        Dim l_BookId = BOOKDAL.GetBookId("iDirectorioSistema")
        ' A book id of zero or below means no book was found, so the end-user book structure is
        ' built and passed to VerifyBookStruct, whose result replaces the id.
        Select Case l_BookId
            Case Is <= 0
                Dim l_ApiBook As New BusinessLayer.CLS_Book With {.ConnectionString = Me.ConnectionString}
                Dim l_endUser As New BusinessLayer.DefaultBooks.EndUser
                Dim l_BookStruct As CLS_BookStructure = l_endUser.GetEndUserBookStructure("iDirectorioSistema")
                l_BookId = l_ApiBook.VerifyBookStruct(l_BookStruct, False)
        End Select

        ' If the book still has no positive id after the install attempt, nothing is inserted and
        ' the method throws instead.
        If l_BookId > 0 Then
            Dim l_default As New CLS_ContactDirectoryConfigInfo
            l_default.BookId = l_BookId
            l_default.Code = "iDirectorioSistema"
            l_default.Description = "Libro de direcciones del sistema"
            l_default.Name = "iDirectorioSistema"
            Return Me.DAL.Insert(l_default)
        Else
            Throw New Exception("No se ha podido crear el libro de configuracion de contactos.")
        End If
    End Function

    Public Function GetSimpleHelpTable(Bookid As Integer) As DataTable
        Return DAL.GetSimpleHelpTable(Bookid)
    End Function
#End Region

    ''' <summary>
    ''' These four interface properties return the class constants above unchanged.
    ''' </summary>
    Public ReadOnly Property BookName As String Implements BusinessLayer.InternalBooks.IInternalBook.BookName
        Get
            Return CLS_ContactDirectoryConfigBAL.m_BookName
        End Get
    End Property

    Public ReadOnly Property BookDescription As String Implements BusinessLayer.InternalBooks.IInternalBook.BookDescription
        Get
            Return CLS_ContactDirectoryConfigBAL.m_BookDescription
        End Get
    End Property

    Public ReadOnly Property Version As String Implements BusinessLayer.InternalBooks.IInternalBook.Version
        Get
            Return CLS_ContactDirectoryConfigBAL.m_Version
        End Get
    End Property

    Public ReadOnly Property FixedHeaderTable As Boolean Implements BusinessLayer.InternalBooks.IInternalBook.FixedHeaderTable
        Get
            Return CLS_ContactDirectoryConfigBAL.m_FixedTableName
        End Get
    End Property

    ''' <summary>
    ''' Builds the entry template for this book. All five fields sit in section "E" at Coord_X 5.
    ''' Coord_Y steps by 20 (5, 25, 45, 65, 85) and TabIndex runs 0, 5, 10, 15, 35, so screen and
    ''' tab order match.
    ''' </summary>
    Public Function GetTemplateFieldStruct() As CLS_Template_Field_Collection Implements BusinessLayer.InternalBooks.IInternalBook.GetTemplateFieldStruct
        Dim templateColl As New CLS_Template_Field_Collection
        ' The code field sets no Length, unlike the four fields after it.
        Dim tmpField As New CLS_Template_Fields
        With tmpField
            .BaseField = 1
            .Coord_X = 5
            .Coord_Y = 5
            .Description = "Codigo del identificador del directorio"
            .FieldName = "Codigo"
            .FieldType = "String"
            .isMandatory = True
            .Letter = String.Empty
            .Read_Only = False
            .SectionType = "E"c
            .TabIndex = 0
            templateColl.Add(tmpField)
        End With

        Dim tmpField2 As New CLS_Template_Fields
        With tmpField2
            .BaseField = 2
            .Coord_X = 5
            .Coord_Y = 25
            .Description = "Nombre del directorio de configuracion"
            .FieldName = "Nombre"
            .FieldType = "String"
            .isMandatory = True
            .Letter = String.Empty
            .Length = 50
            .Read_Only = False
            .SectionType = "E"c
            .TabIndex = 5
            templateColl.Add(tmpField2)
        End With

        Dim tmpField3 As New CLS_Template_Fields
        With tmpField3
            .BaseField = 3
            .Coord_X = 5
            .Coord_Y = 45
            .Description = "Descripcion del directorio"
            .FieldName = "Descripcion"
            .FieldType = "String"
            .isMandatory = False
            .Letter = String.Empty
            .Length = 500
            .Read_Only = False
            .SectionType = "E"c
            .TabIndex = 10
            templateColl.Add(tmpField3)
        End With

        ' The book-link field is mandatory, and its Letter equals its FieldName.
        Dim tmpField4 As New CLS_Template_Fields
        With tmpField4
            .BaseField = 4
            .Coord_X = 5
            .Coord_Y = 65
            .Description = "Libro al que perteneciera el directorio"
            .FieldName = "Id_Libro"
            .FieldType = "Int16"
            .isMandatory = True
            .Letter = "Id_Libro"
            .Length = 50
            .Read_Only = False
            .SectionType = "E"c
            .TabIndex = 15
            templateColl.Add(tmpField4)
        End With

        ' The table-name field uses BaseField 0, where the others use 1 to 4. It is optional, and
        ' its Letter "NombreTabla" differs from its FieldName "Table".
        Dim tmpField5 As New CLS_Template_Fields
        With tmpField5
            .BaseField = 0
            .Coord_X = 5
            .Coord_Y = 85
            .Description = "Nombre de la tabla si poseyera ya introducida una tabla propia"
            .FieldName = "Table"
            .FieldType = "Int16"
            .isMandatory = False
            .Letter = "NombreTabla"
            .Length = 50
            .Read_Only = False
            .SectionType = "E"c
            .TabIndex = 35
            templateColl.Add(tmpField5)
        End With

        Return templateColl
    End Function
End Class
End Namespace
