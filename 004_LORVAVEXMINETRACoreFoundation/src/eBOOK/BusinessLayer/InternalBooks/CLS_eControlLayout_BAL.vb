' Stores and retrieves saved control layouts as XML text, keyed by form name, layout name and an
' extra key, either for one user or as a shared default, and describes this book's template to the
' hosting framework. Every read and write is delegated to one data-access object owned by the
' instance; ConnectionString is passed straight through to it. GetLayoutXml resolves a layout by
' trying the user's copy first, then the default, and finally an empty string. SaveUserLayout and
' SaveDefaultLayout first look up an existing record with the same key so that Save updates it
' rather than inserting a duplicate.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects

Namespace eBOOK.BusinessLayer.InternalBooks

    Public Class CLS_eControlLayout_BAL
        Inherits CLS_InternalBook
        Implements InternalBooks.IInternalBook

        ' Sirve para uniformar la  salida y el tamaño de las columnas
        Public Const TemplateVersion = "1.0.0.0"

        ''' <summary>
        ''' Used as both the Name and the template Description in GetBookStructure. BookName repeats
        ''' the same literal on its own, so a rename must change both.
        ''' </summary>
        Public Const m_BookName = "eControlLayout"

        ''' <summary>
        ''' Created with the instance, so each business object has its own data-access object and
        ''' its own connection string.
        ''' </summary>
        Protected m_eControlLayout_DAL As New eBOOK.DataLayer.InternalBooks.CLS_eControlLayout_DAL

        Public Property ConnectionString As String Implements InternalBooks.IInternalBook.ConnectionString
            Get
                Return m_eControlLayout_DAL.ConnectionString
            End Get
            Set(ByVal value As String)
                m_eControlLayout_DAL.ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Private, so it can only be reached through the IInternalBook interface.
        ''' </summary>
        Private ReadOnly Property BookName As String Implements InternalBooks.IInternalBook.BookName
            Get
                Return "eControlLayout"
            End Get
        End Property

        Public ReadOnly Property BookDescription As String Implements InternalBooks.IInternalBook.BookDescription
            Get
                Return "Versión de formatos de los controles"
            End Get
        End Property

        Public ReadOnly Property Version As String
            Get
                Return TemplateVersion
            End Get
        End Property

        ''' <summary>
        ''' Constant True for this book; no caller input changes it.
        ''' </summary>
        Public ReadOnly Property FixedHeaderTable As Boolean Implements InternalBooks.IInternalBook.FixedHeaderTable
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Combines the book info, a description formatted from the BookDescription resource and a
        ''' template built from GetTemplateFieldStruct. On any failure the formatted message is
        ''' written to the console and rethrown as a plain Exception that carries only that text.
        ''' </summary>
        Public Function GetBookStructure(ByVal AssemblyName As String) As BusinessLayer.CLS_BookStructure Implements InternalBooks.IInternalBook.GetBookStructure
            Dim bi As CLS_BookInfo
            Dim oTemplate As CLS_Template
            Try
                Dim Desc As String = String.Format(CoreFoundation.eBOOK.MessagesResources.BookDescription, m_BookName)

                bi = New CLS_BookInfo

                With bi
                    .Name = m_BookName
                    ' Same literal as BookDescription; keep the two in step.
                    .Description = "Versión de formatos de los controles"
                    .Status = CLS_BookInfo.eStatus.Activo
                End With

                oTemplate = New CLS_Template
                With oTemplate
                    .Version = TemplateVersion ' Version
                    .Description = m_BookName
                    .Fields = GetTemplateFieldStruct()
                End With

                Return New CLS_BookStructure(AssemblyName, bi, Desc, oTemplate)
            Catch ex As Exception
                Dim Msg As String = String.Format(CoreFoundation.eBOOK.MessagesResources.TemplateError, ex.Message)
                Console.WriteLine(Msg)
                Throw New Exception(Msg)
            End Try
        End Function

        ''' <summary>
        ''' Builds five entry fields stacked in one column at X = 5. TabIndex rises by 4 (0, 4, 8,
        ''' 12, 16) and Coord_Y by 21 (5, 26, 47, 68, 89), so a new field would go at TabIndex 20, Y
        ''' 110. FieldType holds the type's full name, for example "System.String".
        ''' </summary>
        Public Function GetTemplateFieldStruct() As CLS_Template_Field_Collection
            Dim ColFields As New CLS_Template_Field_Collection

            Dim Field As New CLS_Template_Fields
            With Field
                .Description = "Forma"
                .SectionType = "E"c
                .isMandatory = True
                .FieldType = GetType(String).ToString
                .TabIndex = 0
                .FieldName = "Forma"
                .Coord_X = 5
                .Coord_Y = 5
                .Width = 112
            End With
            ColFields.Add(Field)

            Field = New CLS_Template_Fields
            With Field
                .Description = "Layout"
                .SectionType = "E"c
                ' Forma and Layout are the only fields marked mandatory; Key is explicitly
                ' optional.
                .isMandatory = True
                .FieldType = GetType(String).ToString
                .TabIndex = 4
                .FieldName = "Layout"
                .Coord_X = 5
                .Coord_Y = 26
                .Width = 112
            End With
            ColFields.Add(Field)

            Field = New CLS_Template_Fields
            With Field
                .Description = "Key"
                .SectionType = "E"c
                .isMandatory = False
                .FieldType = GetType(String).ToString
                .TabIndex = 8
                .FieldName = "Key"
                .Coord_X = 5
                .Coord_Y = 47
                .Width = 112
            End With
            ColFields.Add(Field)

            ' Xml is the only field with a Length (5000) and is wider (200 against 112), since it
            ' holds the whole serialized layout. Like Fha_cambio, it leaves isMandatory at the
            ' entity's default.
            Field = New CLS_Template_Fields
            With Field
                .Description = "Xml"
                .SectionType = "E"c
                .FieldType = GetType(String).ToString
                .Length = 5000
                .TabIndex = 12
                .FieldName = "Xml"
                .Coord_X = 5
                .Coord_Y = 68
                .Width = 200
            End With
            ColFields.Add(Field)

            Field = New CLS_Template_Fields
            With Field
                .Description = "Fha_cambio"
                .SectionType = "E"c
                ' Gives "System.DateTime", the only non-string field in the template.
                .FieldType = GetType(Date).ToString
                .TabIndex = 16
                .FieldName = "Fha_cambio"
                .Coord_X = 5
                .Coord_Y = 89
                .Width = 112
            End With
            ColFields.Add(Field)

            Return ColFields
        End Function

        Public Function GetEntityObject(ByVal Id As Integer) As eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info
            Return m_eControlLayout_DAL.GetEntityObject(Id)
        End Function

        Public Function GetDefaultLayout(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info
            Return m_eControlLayout_DAL.GetDefaultLayout(FormName, LayoutName, ExtraKey)
        End Function

        Public Function GetUserLayout(ByVal UserLogin As String, ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info
            Return m_eControlLayout_DAL.GetUserLayout(UserLogin, FormName, LayoutName, ExtraKey)
        End Function

        ''' <summary>
        ''' Looks up the user's existing record for the same form, layout and extra key. If one is
        ''' found its Id is kept, so Save updates it. Otherwise a fresh entity goes to Save, which
        ''' inserts only when its Id is 0. UserName serves only for this lookup.
        ''' </summary>
        Public Function SaveUserLayout(ByVal UserName As String, ByVal EntityObject As eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info) As Integer
            Try
                Dim oEO As eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info = EntityObject
                'Primero verificamos si existe o no la Key
                Dim oLayout As eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info = GetUserLayout(UserName, oEO.FormName, oEO.LayoutName, oEO.ExtraKey)
                If oLayout Is Nothing Then
                    oLayout = New eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info
                End If
                With oLayout
                    .FormName = oEO.FormName
                    .LayoutName = oEO.LayoutName
                    .ExtraKey = oEO.ExtraKey
                    .LayoutXml = oEO.LayoutXml
                    ' Forcing False marks the record as a user layout, whatever the caller's
                    ' object says.
                    .IsDefault = False
                End With
                Return Save(oLayout)
            Catch ex As Exception
                ' Save already wraps its own failures with eBOOKMsgFailedSave, so such errors
                ' arrive here wrapped a second time.
                Throw New Exception(String.Format(MessagesResources.eBOOKMsgFailedSave, ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Mirror of SaveUserLayout for the shared record: the lookup is by key alone and IsDefault
        ''' is forced to True.
        ''' </summary>
        Public Function SaveDefaultLayout(ByVal EntityObject As eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info) As Integer
            Try
                Dim oEO As eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info = EntityObject
                'Primero verificamos si existe o no la Key
                Dim oLayout As eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info = GetDefaultLayout(oEO.FormName, oEO.LayoutName, oEO.ExtraKey)
                If oLayout Is Nothing Then
                    oLayout = New eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info
                End If
                With oLayout
                    .FormName = oEO.FormName
                    .LayoutName = oEO.LayoutName
                    .ExtraKey = oEO.ExtraKey
                    .LayoutXml = oEO.LayoutXml
                    .IsDefault = True
                End With
                Return Save(oLayout)
            Catch ex As Exception
                Throw New Exception(String.Format(MessagesResources.eBOOKMsgFailedSave, ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Id 0 means a new record and returns whatever Insert returns. Any other Id is updated and
        ''' returns that Id when at least one row changed, otherwise 0. Example: updating Id 42 with
        ''' no matching row returns 0. A null entity throws, and that error is rewrapped by the
        ''' Catch below.
        ''' </summary>
        Private Function Save(ByVal EntityObject As eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info) As Integer
            Try
                If EntityObject IsNot Nothing Then
                    With EntityObject
                        If .Id = 0 Then
                            ' Registro nuevo
                            Return m_eControlLayout_DAL.Insert(EntityObject)
                        Else
                            ' Actualizar
                            If m_eControlLayout_DAL.Update(EntityObject) > 0 Then
                                Return .Id
                            Else
                                Return 0
                            End If
                        End If
                    End With
                Else
                    ' Raised inside the Try, so the caller sees it wrapped in eBOOKMsgFailedSave.
                    Throw New Exception(MessagesResources.NullObjetoNoValido)
                End If
            Catch ex As Exception
                Throw New Exception(String.Format(MessagesResources.eBOOKMsgFailedSave, ex.Message))
            End Try
        End Function


        ''' <summary>
        ''' Outside design mode the lookup uses the logged-in user's login. In design mode it goes
        ''' to the default directly, so the fallback below queries the default a second time.
        ''' </summary>
        Public Function GetLayoutXml(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As String
            Try
                Dim e As eBOOK.EntityObjects.InternalBooks.CLS_eControlLayout_Info = Nothing
                If Not eBOOK.ModFunciones.DesignMode Then
                    e = GetUserLayout(LORVAVEX.EVRERA.[GLOBAL].gUsuario.Login, FormName, LayoutName, ExtraKey)
                Else
                    e = GetDefaultLayout(FormName, LayoutName, ExtraKey)
                End If

                ' A record whose XML is blank counts as missing, so an empty user layout falls
                ' back to the default.
                If e IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(e.LayoutXml) Then
                    Return e.LayoutXml
                Else
                    ' Buscamos el DEFAULT
                    e = GetDefaultLayout(FormName, LayoutName, ExtraKey)
                    If e IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(e.LayoutXml) Then
                        Return e.LayoutXml
                    Else
                        Return String.Empty
                    End If
                End If
            Catch ex As Exception
                ' Every error collapses to an empty string, the same result as no layout at all,
                ' so callers cannot tell the two apart.
                Return String.Empty
            End Try
        End Function

        ''' <summary>
        ''' isDefault picks whether the date comes from the default record or a user record.
        ''' </summary>
        Public Function GetLayout_Fha_cambio(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String, ByVal isDefault As Boolean) As Date
            Return m_eControlLayout_DAL.GetLayout_Fha_cambio(FormName, LayoutName, ExtraKey, isDefault)
        End Function

        Public Function GetDefaultLayoutId(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As Integer
            Return m_eControlLayout_DAL.GetDefaultLayoutId(FormName, LayoutName, ExtraKey)
        End Function

        Public Function GetUserLayoutId(ByVal UserLogin As String, ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As Integer
            Return m_eControlLayout_DAL.GetUserLayoutId(UserLogin, FormName, LayoutName, ExtraKey)
        End Function


        ''' <summary>
        ''' True only for an Id greater than 0; any other value the data layer returns counts as
        ''' absent.
        ''' </summary>
        Public Function ExistsDefaultLayout(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As Boolean
            Return (m_eControlLayout_DAL.GetDefaultLayoutId(FormName, LayoutName, ExtraKey) > 0)
        End Function

        ''' <summary>
        ''' Same Id &gt; 0 rule as ExistsDefaultLayout, applied to the given user's record.
        ''' </summary>
        Public Function ExistsUserLayout(ByVal UserLogin As String, ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String) As Boolean
            Return (m_eControlLayout_DAL.GetUserLayoutId(UserLogin, FormName, LayoutName, ExtraKey) > 0)
        End Function

        ''' <summary>
        ''' Passes no user or default flag, so which records go is decided entirely by the data
        ''' layer's filter on these three keys.
        ''' </summary>
        Public Sub DeleteLayoutForms(ByVal FormName As String, ByVal LayoutName As String, ByVal ExtraKey As String)
            m_eControlLayout_DAL.DeleteLayoutForms(FormName, LayoutName, ExtraKey)
        End Sub

    End Class
End Namespace
