Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Common.Entities

Namespace eBOOK.BusinessLayer
''' <summary>
''' Business layer for book definitions. Each instance carries its own connection string to the
''' block data layer.
''' </summary>
Public Class CLS_Book
    Private _Bloq_DAL As DataLayer.CLS_Conf_Bloq
    Private _ConnectionString As String

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks></remarks>
    Sub New()
        ' Without a global config, the connection string stays Nothing. It must then be set
        ' through ConnectionString before any data access.
        If PROCNASA.[GLOBAL].CONFIG IsNot Nothing Then _ConnectionString = PROCNASA.[GLOBAL].CONFIG.SystemConnectionString
        _Bloq_DAL = New DataLayer.CLS_Conf_Bloq(_ConnectionString)
    End Sub

    ''' <summary>
    ''' ConnectionString de la BD
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ConnectionString As String
        Get
            Return _ConnectionString
        End Get
        Set(value As String)
            _ConnectionString = value
            ' This keeps the block data layer on the same connection. The other data-layer objects
            ' read ConnectionString each time they are created.
            If _Bloq_DAL IsNot Nothing Then _Bloq_DAL.ConnectionString = _ConnectionString
        End Set
    End Property

    ''' <summary>
    ''' Obtiene los datos de configuracion de un book
    ''' </summary>
    ''' <param name="BookId">Id del bloque</param>
    ''' <returns>CLS_BookInfo</returns>
    ''' <remarks></remarks>
    Public Function GetBook(ByVal BookId As Integer) As CLS_BookInfo

        Return _Bloq_DAL.GetBook(BookId)

    End Function
    Public Function GetBook(ByVal BookName As String) As CLS_BookInfo

        Return _Bloq_DAL.GetBook(BookName)

    End Function
    ''' <summary>
    ''' Guarda los datos de configuración de un book
    ''' </summary>
    ''' <param name="BookInfo">Objeto con la información del book</param>
    ''' <returns>Id del Bloque registrado o actualizado</returns>
    ''' <remarks></remarks>
    Public Function Save(ByVal BookInfo As CLS_BookInfo) As Integer
        Try
            If BookInfo IsNot Nothing Then
                Dim _Id As Integer = 0
                ' An Id of 0 means a new book. The Id returned by Insert is written back into the
                ' caller's object. The Update result is not returned; the existing Id is.
                If BookInfo.Id = 0 Then
                    _Id = _Bloq_DAL.Insert(BookInfo) 'Registrar
                    BookInfo.Id = _Id
                Else
                    _Id = _Bloq_DAL.Update(BookInfo)
                End If
                Return BookInfo.Id
            Else
                Throw New Exception(Log_Messages.ERR_INCOMPLETE_DATA)
            End If
        Catch ex As Exception
            Dim _msgex As String = String.Format(Log_Messages.ERR_REGISTER_BLOQ, ex.Message)
            Console.WriteLine(_msgex)
            ' Callers receive only the message text under ERR_REGISTER_BLOQ. This includes the
            ' Nothing-input case.
            Throw New Exception(_msgex)
        End Try
    End Function

    ''' <summary>
    ''' Elimina un Book proporcionando su Id
    ''' </summary>
    ''' <returns>Cantidad de registros afectados por el SP</returns>
    ''' <remarks></remarks>
    Public Function DeleteLogic(ByVal BookId As Integer) As Integer

        Return _Bloq_DAL.DeleteLogic(BookId)

    End Function

    ''' <summary>
    ''' Obtiene el nombre de arcivo del modelo asociado al Book
    ''' </summary>
    ''' <param name="BookId">Id del Book</param>
    ''' <returns>Nombre del Archivo (Solo el Nombre)</returns>
    ''' <remarks></remarks>
    Public Function GetRelatedFileName(ByVal BookId As Integer) As String
        Try
            Dim _FileDAL As New DataLayer.CLS_FileAttach()
            _FileDAL.ConnectionString = ConnectionString
            Dim _FileSearch As New CLS_FileAttachInfo
            Dim _Result As List(Of CLS_FileAttachInfo)
            _FileSearch.ProgramSec = Constants.MODEL_SEARCH_PROGRAM
            _FileSearch.IdSec = BookId
            _Result = _FileDAL.SimpleHelpFindBy(_FileSearch)
            If _Result IsNot Nothing Then
                If _Result.Count > 0 Then
                    Dim _FullFileName As String
                    ' Only the first attachment found is used, and its directory part is stripped.
                    ' When nothing is found, the result is an empty string.
                    _FullFileName = IO.Path.GetFileName(_Result.Item(0).FileName)
                    Return _FullFileName
                End If
            End If
            Return String.Empty
        Catch ex As Exception
            Dim _msgex As String = String.Format(Log_Messages.ERR_GETFILENAME_ATTACH, ex.Message)
            Console.WriteLine(_msgex)
            Throw New Exception(_msgex)
        End Try
    End Function

    ''' <summary>
    ''' Dependiendo de la configuración, regresa el calificador del tipo de book. Esto es para poder decidir cual agente debe crear el Book.
    ''' </summary>
    ''' <param name="BookInfo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetBookType(ByVal BookInfo As CLS_BookInfo) As String
        Try
            Dim _Tmp As String = Constants.BOOKTYPE_SIMPLEBOOK
            With BookInfo
                If BookInfo.IsExcelBook Then
                    _Tmp = Constants.BOOKTYPE_EXCELBOOK
                End If
                If BookInfo.IsInternalBook Then
                    _Tmp = Constants.BOOKTYPE_INTERNALBOOK
                End If
                If BookInfo.IsWorkSpace Then
                    _Tmp = Constants.BOOKTYPE_WORKSPACE
                End If
                If BookInfo.IsVirtualBook Then
                    _Tmp = Constants.BOOKTYPE_VIRTUALBOOK
                End If
                ' Each later flag overwrites the earlier ones, so the order sets the priority.
                ' Module wins over Monthly, then Virtual, WorkSpace, Internal, Excel, and Simple
                ' last. For example, a book with both IsExcelBook and IsForModule set gets
                ' BOOKTYPE_MODULEBOOK.
                If BookInfo.isMonthlyBook Then
                    _Tmp = Constants.BOOKTYPE_MONTHLYBOOK
                End If
                If BookInfo.IsForModule Then
                    _Tmp = Constants.BOOKTYPE_MODULEBOOK
                End If
            End With
            Return _Tmp
        Catch ex As Exception
            Console.WriteLine(Constants.GETBOOKTYPE_METHOD & ex.TargetSite.Name & Constants.ERR_MSG_MIDDLE & ex.Message)
            ' A Nothing BookInfo throws on the first flag read, so callers get an empty string
            ' instead of an exception.
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Crea las tablas necesarias para un documento del tipo Book con los Campos Fijos definidos.
    ''' </summary>
    ''' <param name="BookInfo">Objeto CLSBook con la información del modulo</param>
    ''' <returns>Resultado de la operación</returns>
    ''' <remarks></remarks>
    Public Function CreateNormalBookTables(ByVal BookInfo As CLS_BookInfo) As Integer
        Try
            If BookInfo IsNot Nothing Then

                ' Only a saved book can have tables, because the default names depend on its Id.
                If BookInfo.Id > 0 Then

                    ' An empty table name falls back to the default pattern formatted with the
                    ' book Id. For example, Id 42 gives HEADER_TABLENAME_DEFAULT formatted with
                    ' 42.
                    Dim _Header As String = IIf(Not String.IsNullOrEmpty(BookInfo.HeaderTableName), BookInfo.HeaderTableName, String.Format(Constants.HEADER_TABLENAME_DEFAULT, BookInfo.Id))
                    Dim _detail As String = IIf(Not String.IsNullOrEmpty(BookInfo.DetailTableName), BookInfo.DetailTableName, String.Format(Constants.DETAIL_TABLENAME_DEFAULT, BookInfo.Id))

                    'SE DESCONTINÚA EL PROCESO AGENTIZADO (14-02-2023), AHORA SE USA LA DB DIRECTA
                    Dim _Result As Integer
                    Dim _Creator As New DataLayer.CLS_MAESTRA() With {.ConnectionString = ConnectionString}
                    _Result = _Creator.CreateTabEnc(_Header, BookInfo.TemplateId)
                    ' The detail table is attempted only if the header creation did not return a
                    ' negative value. A negative result from either step raises
                    ' ERR_CREATING_BOOK_TABLES, which the catch below wraps again.
                    If _Result >= 0 Then _Result = _Creator.CreateTabDet(_detail, BookInfo.TemplateId)
                    If _Result < 0 Then Throw New Exception(Log_Messages.ERR_CREATING_BOOK_TABLES)
                    Return _Result
                Else
                    Throw New Exception(Log_Messages.ERR_BOOKID_NOTFOUND)
                End If

            Else
                Throw New Exception(Log_Messages.ERR_NO_OBJECT)
            End If
        Catch ex As Exception
            Dim _msgex As String = String.Format(Log_Messages.ERR_CREATING_REGISTER_TABLES, ex.Message)
            Console.WriteLine(_msgex)
            Throw New Exception(_msgex)
        End Try
    End Function

    ''' <summary>
    ''' Crea las tablas necesarias solo para el manejo de Campos fijos
    ''' </summary>
    ''' <param name="BookId">Id del Bloque asociado a la Definición de la plantilla de datos</param>
    ''' <returns>Resultado de la operación</returns>
    ''' <remarks></remarks>
    Public Function CreateBookTablesOnlyFixedFields(ByVal BookId As Integer) As Boolean
        Dim _ser As New DataLayer.CLS_MAESTRA() With {.ConnectionString = ConnectionString}
        Return _ser.CreateBookTablesOnlyFixedFields(BookId)
    End Function
    ''' <summary>
    ''' Obtiene el número de documento asignado para el último documento creado de acuerdo al template asociado al Bloque
    ''' </summary>
    ''' <returns>(int) Número de Documento</returns>
    ''' <remarks></remarks>
    Public Function GetLastAssignedDocumentNumber(ByVal BookId As Integer) As Integer
        ' This is a call on the data-layer type, so the ConnectionString set on this instance is
        ' not passed to it.
        Return DataLayer.CLS_Book.GetLastAssignedDocumentNumber(BookId)
    End Function

    Public Function GetLastAssignedDocumentNumber(ByVal BookName As String) As Integer
        Return DataLayer.CLS_Book.GetLastAssignedDocumentNumber(BookName)
    End Function

    Public Function ChkifBookExists(ByVal BookName As String) As Boolean
        ' A book exists only when its looked-up Id is positive.
        Return _Bloq_DAL.GetBookId(BookName) > 0
    End Function

    ''' <summary>
    ''' Regresa el nombre de un Book si este existe en la BD, ELSE regresa nada
    ''' </summary>
    ''' <param name="BookId"></param>
    ''' <returns>Regresa el Nombre del Book o 0 si no exisite</returns>
    ''' <remarks></remarks>
    Public Function GetBookName(ByVal BookId As Integer) As String
        Dim _Result As List(Of CLS_BookInfo)
        Dim _Search As CLS_BookInfo
        Dim _BookName As String = String.Empty
        Try
            _Search = New CLS_BookInfo
            _Search.Id = BookId
            _Result = Me._Bloq_DAL.SimpleHelp_FindBy(_Search)
            If _Result IsNot Nothing Then
                If _Result.Count > 0 Then
                    ' The book name stays empty when no row is found or the first row has Id 0.
                    If _Result(0).Id > 0 Then
                        _BookName = _Result(0).Name
                    End If
                End If
            End If
        Catch ex As Exception
            Dim _msgEx As String = String.Format(Log_Messages.ERR_GETBOOKNAME, ex.Message)
            Console.WriteLine(_msgEx)
            Throw New Exception(_msgEx)
        End Try
        Return _BookName
    End Function

    ''' <summary>
    ''' Regresa las definiciones de Campos Fijos
    ''' </summary>
    ''' <param name="Tiposec"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetFixedFields(ByVal Tiposec As String) As CLS_Template_Field_Collection
        Dim _Collection As CLS_Template_Field_Collection = Nothing
        Dim _fieldInfo As CLS_Template_Fields
        Try
            ' Any other section returns Nothing, so callers must handle a Nothing collection.
            If Tiposec = Constants.FIXED_FIELDS_SECTION Then
                _Collection = New CLS_Template_Field_Collection
                _fieldInfo = New CLS_Template_Fields
                _fieldInfo.Description = Constants.CIA_FIELDNAME_DESC
                _fieldInfo.FieldName = Constants.CIA_FIELDNAME_INTERNAL
                _fieldInfo.FieldType = Constants.CIA_FIELDNAME_TYPE
                ' Every fixed field belongs to the header section "E".
                _fieldInfo.SectionType = "E"c
                _Collection.Add(_fieldInfo)


                _fieldInfo = New CLS_Template_Fields
                _fieldInfo.Description = Constants.REF_FIELDNAME_DESC
                _fieldInfo.FieldName = Constants.REF_FIELDNAME_INTERNAL
                _fieldInfo.FieldType = Constants.REF_FIELDNAME_TYPE
                _fieldInfo.SectionType = "E"c
                _Collection.Add(_fieldInfo)

                _fieldInfo = New CLS_Template_Fields
                _fieldInfo.Description = Constants.FILENAME_FIELDNAME_DESC
                _fieldInfo.FieldName = Constants.FILENAME_FIELDNAME_INTERNAL
                _fieldInfo.FieldType = Constants.REF_FIELDNAME_TYPE
                _fieldInfo.SectionType = "E"c
                _Collection.Add(_fieldInfo)

                _fieldInfo = New CLS_Template_Fields
                _fieldInfo.Description = Constants.USERCREATE_FIELDNAME_DESC
                _fieldInfo.FieldName = Constants.USERCREATE_FIELDNAME_INTERNAL
                _fieldInfo.FieldType = Constants.DUEDATE_FIELDNAME_TYPE
                _fieldInfo.SectionType = "E"c
                _Collection.Add(_fieldInfo)


                _fieldInfo = New CLS_Template_Fields
                _fieldInfo.Description = Constants.DATECREATE_FIELDNAME_DESC
                _fieldInfo.FieldName = Constants.DATECREATE_FIELDNAME_INTERNAL
                _fieldInfo.FieldType = Constants.DUEDATE_FIELDNAME_TYPE
                _fieldInfo.SectionType = "E"c
                _Collection.Add(_fieldInfo)

                'EXCEL
                _fieldInfo = New CLS_Template_Fields
                _fieldInfo.Description = Constants.REVISION_FIELDNAME_DESC
                _fieldInfo.FieldName = Constants.REVISION_FIELDNAME_INTERNAL
                _fieldInfo.FieldType = Constants.CIA_FIELDNAME_TYPE
                _fieldInfo.SectionType = "E"c
                _Collection.Add(_fieldInfo)

                _fieldInfo = New CLS_Template_Fields
                _fieldInfo.Description = Constants.ORIGINAL_URL_LABEL
                _fieldInfo.FieldName = Constants.ORIGINAL_URL
                _fieldInfo.FieldType = Constants.CIA_FIELDNAME_TYPE
                _fieldInfo.SectionType = "E"c
                _Collection.Add(_fieldInfo)

                _fieldInfo = New CLS_Template_Fields
                _fieldInfo.Description = Constants.PARALLEL_MATERIAL_LABEL
                _fieldInfo.FieldName = Constants.PARALLEL_MATERIAL
                _fieldInfo.FieldType = Constants.CIA_FIELDNAME_TYPE
                _fieldInfo.SectionType = "E"c
                _Collection.Add(_fieldInfo)
                '2018.02.26
                _fieldInfo = New CLS_Template_Fields
                _fieldInfo.Description = Constants.NORMALIZED_NAME_LABEL
                _fieldInfo.FieldName = Constants.NORMALIZED_NAME_FIELD
                _fieldInfo.FieldType = Constants.CIA_FIELDNAME_TYPE
                _fieldInfo.SectionType = "E"c
                _Collection.Add(_fieldInfo)

            End If
        Catch ex As Exception
            Dim _msgex As String = String.Format(Log_Messages.ERR_GETTING_FIXEDFIELDS, ex.Message)
            Console.WriteLine(_msgex)
            Throw New Exception(_msgex)
        End Try
        Return _Collection
    End Function

    ''' <summary>
    ''' Obtiene un listado de Books que coincidan con los datos proporcionados
    ''' </summary>
    ''' <param name="Book">Información de sustento de la busqueda.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SimpleHelp_FindBy(ByVal Book As CLS_BookInfo) As List(Of CLS_BookInfo)
        Return _Bloq_DAL.SimpleHelp_FindBy(Book)
    End Function
    ''' <summary>
    ''' Obtiene un listado de Books que coincidan con los datos proporcionados
    ''' </summary>
    ''' <param name="Book">Información de sustento de la busqueda.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function FindBy(ByVal Book As CLS_BookInfo) As List(Of CLS_BookInfo)
        Return _Bloq_DAL.FindBy(Book)
    End Function

    ''' <summary>
    ''' Obtiene el Id de un book a través de la tabla que se le asignó al book.
    ''' </summary>
    ''' <param name="TableName">Nombre de la tabla asignada al book</param>
    ''' <returns>Id del Book</returns>
    ''' <remarks></remarks>
    Public Function GetBookId(ByVal TableName As String) As Integer
        ' A new data-layer object is created per call, using the current ConnectionString.
        Return New DataLayer.CLS_MAESTRA() With {.ConnectionString = ConnectionString}.GetBookIdbyTableName(TableName)
    End Function

    ''' <summary>
    ''' Obtiene el Id de un Libro de acuerdo a su nombre
    ''' </summary>
    ''' <param name="BookName">Nombre del Libro</param>
    ''' <returns>Id del Libro</returns>
    ''' <remarks></remarks>
    Public Function GetId(ByVal BookName As String) As Integer
        Return _Bloq_DAL.GetBookId(BookName)
    End Function


    ''' <summary>
    ''' Obtiene el schema report de datos del tipo Bloque
    ''' </summary>
    ''' <returns>Tabla en DataTable</returns>
    ''' <remarks></remarks>
    Public Function GetBookSimpleReport() As DataTable
        Return _Bloq_DAL.GetBookSimpleReport()
    End Function
    ''' <summary>
    ''' Obtiene un schema report de Bloques
    ''' </summary>
    ''' <returns>Tabla en DataTable</returns>
    ''' <remarks></remarks>
    Public Function GetSimpleHelpTable() As DataTable
        Return _Bloq_DAL.GetSimpleHelpTable(String.Empty)
    End Function
    Public Function GetSimpleHelpTable(ByVal ConnectionString As String) As DataTable
        Return _Bloq_DAL.GetSimpleHelpTable(ConnectionString)
    End Function
    Public Function GetSimpleHelpTable(ByVal TemplateId As Integer) As DataTable
        Return _Bloq_DAL.GetSimpleHelpTable(TemplateId)
    End Function

    ''' <summary>
    ''' Verifica si existe la Definición de la plantilla de datos en la BD asociada a un Book, de la contrario crea la estructura con los Campos Fijos definidos en los Bloques.
    ''' </summary>
    ''' <param name="Book">Cls_BookInfo que contiene la información necesaria del Book</param>
    ''' <param name="Template">Estructura de la Definición de la plantilla de datos</param>
    ''' <returns>Id del Bloque</returns>
    ''' <remarks></remarks>
    Public Function VerifyBookStruct(ByVal Book As CLS_BookInfo, ByVal Template As CLS_Template,
                                     ByRef BookCreated As Boolean) As Integer
        Try
            Dim _return As Integer
            BookCreated = False
            ' The book needs a non-blank Name, and the template needs at least one field. A
            ' Nothing Name throws here and is rewrapped below.
            If Book IsNot Nothing AndAlso Not Book.Name.Trim = String.Empty AndAlso
                Template IsNot Nothing AndAlso Template.Fields IsNot Nothing AndAlso Template.Fields.Count > 0 Then

                _return = Me._Bloq_DAL.GetBookId(Book.Name)

                If _return <= 0 Then
                    BookCreated = True


                    'Registro del libro y creación de estructuras en tablas, fisicas.
                    Return CreateBook(New CLS_BookStructure(Constants.BOOKTYPE_SIMPLEBOOK, Book, String.Empty, Template))
                Else
                    BookCreated = False
                    Dim _TmpBook As CLS_BookInfo = _Bloq_DAL.GetBook(_return)
                    ' Only these three settings are taken from the caller. Everything else keeps
                    ' the value stored for the existing book.
                    _TmpBook.ModuleName = Book.ModuleName
                    _TmpBook.MandatoryProcess = Book.MandatoryProcess
                    _TmpBook.MandatoryParameters = Book.MandatoryParameters

                    ' Any error from this save is ignored, so the existing book is still verified
                    ' and its Id returned.
                    Try
                        Dim tmp As New CLS_Book With {.ConnectionString = ConnectionString}
                        tmp.Save(_TmpBook) 'Updating Configuraction from Old Version
                    Catch ex As Exception
                    End Try


                    ' The template is checked only when the stored book already has one. The
                    ' verification flag it returns is not used.
                    If _TmpBook.TemplateId > 0 Then
                        ' Verificación de los datos.
                        Dim _Verified As Boolean
                        Template.VerifyTemplateStruct(ConnectionString, _Verified, True)
                    End If
                End If
                Return _return
            Else
                Throw New Exception(Log_Messages.ERR_NO_OBJECT)
            End If
        Catch ex As Exception
            Dim _msgex As String = String.Format(Log_Messages.ERR_VERIFYING_MODULE_STRU, ex.Message)
            Console.WriteLine(_msgex)
            Throw New Exception(_msgex)
        End Try
    End Function
    ''' <summary>
    ''' A Nothing BookStruct throws here, before the wrapped error handling of the main overload.
    ''' </summary>
    Public Function VerifyBookStruct(ByVal BookStruct As CLS_BookStructure, ByRef BookCreated As Boolean) As Integer
        Return VerifyBookStruct(BookStruct.Book, BookStruct.Template, BookCreated)
    End Function
    ''' <summary>
    ''' Crea la definición de un Libro con todos sus elementos necesarios.
    ''' </summary>
    ''' <param name="BookStruct">Contiene todos los datos necesarios para hacer la creación de un libro. Se alteran por referencia.</param>
    ''' <returns>Id del Bloque</returns>
    ''' <remarks></remarks>
    Public Function CreateBook(ByVal BookStruct As CLS_BookStructure) As Integer
        Try
            Dim _returnId As Integer
            Dim _BookInfo As CLS_BookInfo
            Dim _Check As Boolean
            If BookStruct IsNot Nothing AndAlso BookStruct.Book.Name IsNot Nothing AndAlso Not BookStruct.Book.Name.Trim = String.Empty Then
                ' The template has to be verified first, because its Id is written into the book
                ' before Save. That way the stored record points at the template.
                Dim _tmp_TemplateId As Integer = BookStruct.Template.VerifyTemplateStruct(ConnectionString, _Check)
                'Se crea o actualiza la definición de la plantilla de datos, es por ello que en el paso anterior se obtuvo el Id del Template.
                BookStruct.Book.TemplateId = _tmp_TemplateId

                _BookInfo = BookStruct.Book

                'Registro del libro en la BD.
                _returnId = Save(_BookInfo)

                'Creación de tablas en la BD para el manejo de información relacionada con los Libros.
                CreateNormalBookTables(_BookInfo)

                'Rutina que crea las definiciones de ayudas genéricas.
                VerifyDefaultBookHelps(_BookInfo.Name)

                Return _returnId
            Else
                Throw New Exception(Log_Messages.ERR_NO_OBJECT)
            End If

        Catch ex As Exception
            Dim _msgex As String = String.Format(Log_Messages.ERR_CREATING_MODULE, ex.Message)
            Console.WriteLine(_msgex)
            Throw New Exception(_msgex)
        End Try
    End Function

    ''' <summary>
    ''' Rutina encargada de verificar y dar de alta las configuraciones generales o genéricas de los libros por defecto.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub VerifyDefaultBookHelps(ByVal BookName As String)
        Try
            Dim lassembly As Type() = System.Reflection.Assembly.GetExecutingAssembly().GetExportedTypes
            Dim _Tmp As Object
            If lassembly IsNot Nothing Then
                If lassembly.Length > 0 Then
                    For Each single_type As Type In lassembly
                        ' Only types whose direct base type is CLS_BaseDefaultBook match. A class
                        ' that derives from one of those is skipped. Each match is built with its
                        ' parameterless constructor on every call.
                        If GetType(DefaultBooks.CLS_BaseDefaultBook).Equals(single_type.BaseType) Then
                            _Tmp = System.Reflection.Assembly.GetExecutingAssembly().CreateInstance(single_type.FullName)
                            ' The calls are late bound on Object, so BookInfo and
                            ' Verify_DefaultBook are resolved at run time. Only BookName is
                            ' trimmed before the case-insensitive compare. Every matching type
                            ' runs, not just the first. A Nothing BookName throws and is rewrapped
                            ' below.
                            If _Tmp.BookInfo.Name.ToUpper = BookName.Trim.ToUpper Then _Tmp.Verify_DefaultBook()
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Dim _msg As String = String.Format(Log_Messages.ERR_VERIFYING_DEFAULTBOOKHELPS, ex.Message)
            Console.WriteLine(_msg)
            Throw New Exception(_msg)
        End Try
    End Sub

    ''' <summary>
    ''' Verifica si un documento (id) existe dentro de las tablas maestras del Libro.
    ''' </summary>
    ''' <param name="BookId">Identificador del libro.</param>
    ''' <param name="DocumentId">Identificador del Documento</param>
    ''' <returns></returns>
    Public Function DocumentExistsInBook(ByVal BookId As Integer, ByVal DocumentId As Integer) As Boolean
        ' As with the document number lookups, this instance's ConnectionString is not passed to
        ' the data layer here.
        Return DataLayer.CLS_Book.DocumentExistsInBook(BookId, DocumentId)
    End Function
    Public Function GetNumDocFromFilter(ByVal BookId As Integer, ByVal FilterString As String) As Integer
        Return _Bloq_DAL.GetNumDocFromFilter(BookId, FilterString)
    End Function

    'VERIFICAR DATOS DE BOOKS EXTERNOS.
    ''' <summary>
    ''' Verifica si se trata de un libro que está siendo usado por ATR, ENG, MWS, etc
    ''' </summary>
    ''' <param name="BookInfo"></param>
    ''' <param name="OriginalConnectionString"></param>
    ''' <returns>(Boolean) Regresa verdadero en caso de que sea un libro externo</returns>
    ''' <remarks></remarks>
    Public Function CheckAndGetExternalBookData(ByRef BookInfo As CLS_BookInfo, ByRef OriginalConnectionString As String) As Boolean
        Dim _module_proj_info As CHK_NET.EntityObjects.CLS_ProjectInfo
        Dim _Result As Boolean = False
        Try
            ' A nonzero projectId marks a book that belongs to another project. When it is zero,
            ' the method returns False and leaves both ByRef arguments untouched.
            If BookInfo IsNot Nothing AndAlso BookInfo.projectId <> 0 Then 'Libro externo, asegurar que es
                Dim _PB2 As New Chk_Net.BusinessLayer.CLS_Project
                _module_proj_info = Corp.BusinessLayer.CLS_Projects_BAL.GetProject(BookInfo.projectId)
                Dim _connstringsobj As Object = _PB2.GetConnectionStringsObject(_module_proj_info)
                ' This read is late bound on Object, so the property is resolved at run time.
                OriginalConnectionString = _connstringsobj.SystemConnectionString 'Se guarda la conexión actual
                Dim _PM2 As BusinessLayer.CLS_Book = New BusinessLayer.CLS_Book With {.ConnectionString = OriginalConnectionString}
                'Se obtiene el Id del Book
                'La convención de nombres es: ABC-XXXNombre            'Agente-Id Proyecto-Nombre del libro
                Dim _BookName As String = BookInfo.Name.Split(Constants.BOOK_NAME_SEPARATOR, 2, StringSplitOptions.RemoveEmptyEntries)(1) 'Obtener el nombre del Libro
                ' BookInfo is replaced with the record read from the other project's database.
                ' OriginalConnectionString now holds that project's system connection.
                BookInfo = _PM2.GetBook(_BookName)
                _Result = True
            End If
        Catch ex As Exception
            Throw New Exception(String.Format(Log_Messages.FIND_EXTERNAL_OBJ, ex.Message))
        End Try
        Return _Result
    End Function
    Public Function CheckAndGetExternalBookData(ByRef BookInfo As CLS_BookInfo, ByRef OriginalConnectionString As String,
                                                ByVal MinetraCorpConection As String) As Boolean
        Dim _module_proj_info As CHK_NET.EntityObjects.CLS_ProjectInfo
        Dim _Result As Boolean = False
        Try
            If BookInfo IsNot Nothing AndAlso BookInfo.projectId <> 0 Then 'Libro externo, asegurar que es
                Dim _PB2 As New Chk_Net.BusinessLayer.CLS_Project
                ' Same as the other overload, except the project is looked up through the
                ' connection string passed in.
                _module_proj_info = Corp.BusinessLayer.CLS_Projects_BAL.GetProject(BookInfo.projectId, MinetraCorpConection)
                Dim _connstringsobj As Object = _PB2.GetConnectionStringsObject(_module_proj_info)
                OriginalConnectionString = _connstringsobj.SystemConnectionString 'Se guarda la conexión actual
                Dim _PM2 As BusinessLayer.CLS_Book = New BusinessLayer.CLS_Book With {.ConnectionString = OriginalConnectionString}
                'Se obtiene el Id del Book
                'La convención de nombres es: ABC-XXXNombre            'Agente-Id Proyecto-Nombre del libro
                Dim _BookName As String = BookInfo.Name.Split(Constants.BOOK_NAME_SEPARATOR, 2, StringSplitOptions.RemoveEmptyEntries)(1) 'Obtener el nombre del Libro
                BookInfo = _PM2.GetBook(_BookName)
                _Result = True
            End If
        Catch ex As Exception
            Throw New Exception(String.Format(Log_Messages.FIND_EXTERNAL_OBJ, ex.Message))
        End Try
        Return _Result
    End Function

End Class
End Namespace
