Imports System.Reflection

Namespace eBook.BusinessLayer
''' <summary>
''' Base of the internal books. It answers the IInternalBook members for its subclasses: most
''' internal books declare BookName, Version, GetTemplateFieldStruct ... as their own public
''' members (Overloads or Shadows) without listing them in an Implements clause, so each member
''' here calls the subclass's public member of the same name and parameters when there is one,
''' and otherwise gives the default (an empty book with no template).
''' </summary>
Public Class CLS_InternalBook
    Implements InternalBooks.IInternalBook

    ''' <summary>
    ''' The value used when no subclass declares its own ConnectionString property.
    ''' </summary>
    Private m_ConnectionString As String

    Public Sub New()
        If LORVAVEX.EVRERA.[GLOBAL].CONFIG IsNot Nothing Then m_ConnectionString = LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString
    End Sub

    Public Overridable Property ConnectionString As String Implements InternalBooks.IInternalBook.ConnectionString
        Get
            Dim Found As Boolean
            ' A ConnectionString property declared by a subclass wins over the field; the name
            ' match ignores case.
            Dim Value As Object = CallSubclass("ConnectionString", Found)
            Return If(Found, CStr(Value), m_ConnectionString)
        End Get
        Set(value As String)
            ' Writes to the subclass property when it exists and is writable; otherwise it stores
            ' the value in the field.
            If Not SetSubclassProperty("ConnectionString", value) Then m_ConnectionString = value
        End Set
    End Property

    Public Overridable ReadOnly Property BookName As String Implements InternalBooks.IInternalBook.BookName
        Get
            ' With no subclass member, the name is empty, and so is the name GetBookStructure and
            ' GetSimpleHelpTable use.
            Return CStr(CallSubclassOr("BookName", String.Empty))
        End Get
    End Property

    Public Overridable ReadOnly Property BookDescription As String Implements InternalBooks.IInternalBook.BookDescription
        Get
            Return CStr(CallSubclassOr("BookDescription", String.Empty))
        End Get
    End Property

    Public Overridable ReadOnly Property Version As String Implements InternalBooks.IInternalBook.Version
        Get
            Return CStr(CallSubclassOr("Version", String.Empty))
        End Get
    End Property

    Public Overridable ReadOnly Property FixedHeaderTable As Boolean Implements InternalBooks.IInternalBook.FixedHeaderTable
        Get
            ' By default the header table is not fixed, so GetBookStructure leaves the table names
            ' unset.
            Return CBool(CallSubclassOr("FixedHeaderTable", False))
        End Get
    End Property

    Public Overridable Function GetTemplateFieldStruct() As CLS_Template_Field_Collection Implements InternalBooks.IInternalBook.GetTemplateFieldStruct
        ' The default gives no template fields (Nothing), and GetBookStructure puts that straight
        ' into the template.
        Return DirectCast(CallSubclassOr("GetTemplateFieldStruct", Nothing), CLS_Template_Field_Collection)
    End Function

    ''' <summary>
    ''' Default: the Id, Reference and Description columns of every row of the book's header table.
    ''' </summary>
    Public Overridable Function GetSimpleHelpTable() As DataTable Implements InternalBooks.IInternalBook.GetSimpleHelpTable
        Dim Found As Boolean
        Dim Value As Object = CallSubclass("GetSimpleHelpTable", Found)
        If Found Then Return DirectCast(Value, DataTable)
        ' The lookup uses Me.ConnectionString and Me.BookName, so a subclass's own versions of
        ' these members also apply here.
        Dim HeaderTable As String = New DataLayer.CLS_MAESTRA With {.ConnectionString = Me.ConnectionString}.GetHeaderTableName(Me.BookName)
        ' A book with no registered header table gives Nothing, not an empty table.
        If String.IsNullOrWhiteSpace(HeaderTable) Then Return Nothing
        ' Selects every column of the header table, with the name enclosed in brackets.
        Return LORVAVEX.EVRERA.DataAccess.SqlHelper.ExecuteDatatable(String.Format("SELECT * FROM [{0}]", HeaderTable), Me.ConnectionString)
    End Function

    ''' <summary>
    ''' The book and template that this internal book defines, ready for CLS_Book.CreateBook.
    ''' </summary>
    Public Overridable Function GetBookStructure(ByVal AssemblyName As String) As CLS_BookStructure Implements InternalBooks.IInternalBook.GetBookStructure
        Dim Found As Boolean
        ' AssemblyName is the only argument, so only a subclass method taking one parameter that
        ' can accept a String is called.
        Dim Value As Object = CallSubclass("GetBookStructure", Found, AssemblyName)
        If Found Then Return DirectCast(Value, CLS_BookStructure)
        ' The record is always flagged as internal and takes its name and description from this
        ' book's members.
        Dim Book As New EntityObjects.CLS_BookInfo With {.Name = Me.BookName, .Description = Me.BookDescription, .IsInternalBook = True}
        ' With a fixed header table, both the header and detail table names equal the book name.
        If Me.FixedHeaderTable Then
            Book.HeaderTableName = Me.BookName
            Book.DetailTableName = Me.BookName
        End If
        ' The template's description is the book name and its type is Book; version and fields
        ' come from Version and GetTemplateFieldStruct, which may themselves call into the
        ' subclass.
        Dim Template As New CLS_Template With {.Description = Me.BookName, .Version = Me.Version, .Fields = Me.GetTemplateFieldStruct(),
                                               .TemplateType = CLS_TemplateInfo.eType.Book}
        ' The assembly name is stored as the structure's BookType.
        Return New CLS_BookStructure(AssemblyName, Book, Me.BookDescription, Template)
    End Function

    ''' <summary>
    ''' Books that install default records override or overload this; the default installs none.
    ''' </summary>
    Public Overridable Sub InsertaRegistrosDefault()
        Dim Found As Boolean
        ' Found is not checked: without a subclass member, the call does nothing.
        CallSubclass("InsertaRegistrosDefault", Found)
    End Sub

    Public Overridable Function GetEmailTemplate(ByVal Id As Integer) As EntityObjects.InternalBooks.CLS_EmailTemplateInfo Implements InternalBooks.IInternalBook.GetEmailTemplate
        ' The overload is chosen by the argument's runtime type: a boxed Integer Id matches a
        ' subclass method with an Integer parameter, while a method taking (Name As String) is
        ' skipped because String is not assignable from Integer.
        Return DirectCast(CallSubclassOr("GetEmailTemplate", Nothing, Id), EntityObjects.InternalBooks.CLS_EmailTemplateInfo)
    End Function

    Public Overridable Function GetEmailTemplate(ByVal Name As String) As EntityObjects.InternalBooks.CLS_EmailTemplateInfo Implements InternalBooks.IInternalBook.GetEmailTemplate
        Return DirectCast(CallSubclassOr("GetEmailTemplate", Nothing, Name), EntityObjects.InternalBooks.CLS_EmailTemplateInfo)
    End Function

    Public Overridable Function GetEmailTemplate(ByVal Name As String, ByVal ConnectionString As String) As EntityObjects.InternalBooks.CLS_EmailTemplateInfo Implements InternalBooks.IInternalBook.GetEmailTemplate
        ' A Nothing argument matches any parameter type, so with Name Nothing the first
        ' two-parameter GetEmailTemplate found is called.
        Return DirectCast(CallSubclassOr("GetEmailTemplate", Nothing, Name, ConnectionString), EntityObjects.InternalBooks.CLS_EmailTemplateInfo)
    End Function

    Public Overridable Function GetEmailTemplate(ByVal Name As String, ByVal Transact As SqlClient.SqlTransaction) As EntityObjects.InternalBooks.CLS_EmailTemplateInfo Implements InternalBooks.IInternalBook.GetEmailTemplate
        Return DirectCast(CallSubclassOr("GetEmailTemplate", Nothing, Name, Transact), EntityObjects.InternalBooks.CLS_EmailTemplateInfo)
    End Function

    ''' <summary>
    ''' Only the e-mail template book keeps e-mail templates; any other book saves none and gives 0.
    ''' </summary>
    Public Overridable Function Save(ByVal EmailTemplateInfo As EntityObjects.InternalBooks.CLS_EmailTemplateInfo) As Integer Implements InternalBooks.IInternalBook.Save
        ' The result of a subclass Save is passed through CInt; without one, nothing is stored and
        ' 0 is returned.
        Return CInt(CallSubclassOr("Save", 0, EmailTemplateInfo))
    End Function

#Region "Subclass members"
    Private Function CallSubclassOr(ByVal Name As String, ByVal Fallback As Object, ByVal ParamArray Args() As Object) As Object
        Dim Found As Boolean
        Dim Value As Object = CallSubclass(Name, Found, Args)
        Return If(Found, Value, Fallback)
    End Function

    ''' <summary>
    ''' Calls the public instance member Name that a subclass of CLS_InternalBook declares with
    ''' parameters matching Args, the most derived first. Found tells whether there was one.
    ''' </summary>
    Private Function CallSubclass(ByVal Name As String, ByRef Found As Boolean, ByVal ParamArray Args() As Object) As Object
        ' Found is reset first, so callers can tell "no member" from a member that returned
        ' Nothing.
        Found = False
        Dim Member As MemberInfo = FindSubclassMember(Name, Args)
        If Member Is Nothing Then Return Nothing
        Found = True
        Try
            ' A property is read without Args; FindSubclassMember returns properties only when no
            ' arguments were given.
            If TypeOf Member Is PropertyInfo Then Return DirectCast(Member, PropertyInfo).GetValue(Me, Nothing)
            Return DirectCast(Member, MethodInfo).Invoke(Me, Args)
        Catch ex As TargetInvocationException
            ' Unwraps the reflection wrapper, so callers get the exception the subclass member
            ' threw.
            Throw ex.InnerException
        End Try
    End Function

    Private Function SetSubclassProperty(ByVal Name As String, ByVal Value As Object) As Boolean
        ' An empty argument list means only non-indexed properties are found; a method with that
        ' name gives no PropertyInfo, so the caller keeps its own field.
        Dim Member As MemberInfo = FindSubclassMember(Name, New Object() {})
        Dim Prop As PropertyInfo = TryCast(Member, PropertyInfo)
        If Prop Is Nothing OrElse Not Prop.CanWrite Then Return False
        Prop.SetValue(Me, Value, Nothing)
        Return True
    End Function

    Private Function FindSubclassMember(ByVal Name As String, ByVal Args() As Object) As MemberInfo
        Dim Current As Type = Me.GetType()
        ' The walk starts at the runtime type and stops before CLS_InternalBook, so the most
        ' derived declaration wins and this class's own members are never returned.
        Do While Current IsNot Nothing AndAlso Current IsNot GetType(CLS_InternalBook)
            ' DeclaredOnly looks at one level at a time; IgnoreCase means a member named bookname
            ' also matches BookName.
            For Each Member As MemberInfo In Current.GetMember(Name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly Or BindingFlags.IgnoreCase)
                If TypeOf Member Is PropertyInfo Then
                    ' A property matches only when no arguments were passed and it takes no index.
                    If Args.Length = 0 AndAlso DirectCast(Member, PropertyInfo).GetIndexParameters().Length = 0 Then Return Member
                ElseIf TypeOf Member Is MethodInfo Then
                    If ParametersMatch(DirectCast(Member, MethodInfo).GetParameters(), Args) Then Return Member
                End If
            Next
            Current = Current.BaseType
        Loop
        Return Nothing
    End Function

    Private Shared Function ParametersMatch(ByVal Parameters() As ParameterInfo, ByVal Args() As Object) As Boolean
        ' The parameter count must equal the argument count.
        If Parameters.Length <> Args.Length Then Return False
        For i As Integer = 0 To Args.Length - 1
            ' A Nothing argument matches any parameter type; for example, Args {"Welcome"} matches
            ' (Name As String) and (Name As Object) but not (Id As Integer).
            If Args(i) IsNot Nothing AndAlso Not Parameters(i).ParameterType.IsAssignableFrom(Args(i).GetType()) Then Return False
        Next
        Return True
    End Function
#End Region
End Class
End Namespace
