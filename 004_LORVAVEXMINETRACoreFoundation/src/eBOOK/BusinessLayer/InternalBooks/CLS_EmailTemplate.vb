' Wraps a data-layer email template object (m_CLS) with business rules, forwarding lookups, list
' queries and the connection string to it unchanged. Saves pick insert or update from whether Id
' is 0, and the entity overload of Save runs Validate first. SendEmail validates the template,
' takes SMTP settings from a fresh CLS_ClientConfiguration or from the caller, and sends one
' message per usable address. That message goes either through CLS_Email.SendEmailMessage or
' through the MinetraToolService web service, chosen by the template's SendViaMinetraWebService
' flag. GetTemplateFieldStruct describes the template's editable fields for a form layout.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Imports LORVAVEX.EVRERA.BusinessLayer

Namespace eBook.BusinessLayer.InternalBooks
    Public Class CLS_EmailTemplate
        Inherits BusinessLayer.CLS_InternalBook
        Implements IInternalBook

        ''' <summary>
        ''' One data-layer instance per business object; every lookup, insert, update and list query
        ''' goes through it, so the connection string set on it applies to all calls that take no
        ''' connection string or transaction of their own.
        ''' </summary>
        Dim m_CLS As DataLayer.InternalBooks.CLS_EmailTemplate = New DataLayer.InternalBooks.CLS_EmailTemplate
        ''' <summary>
        ''' Public constant with value True, matching what FixedHeaderTable returns.
        ''' </summary>
        Public Const m_FixedTableName As Boolean = True

        Public ReadOnly Property BookName As String
            Get
                Return "EmailTemplate"
            End Get

        End Property


        Public ReadOnly Property BookDescription As String
            Get
                Return "Internal Book"
            End Get
        End Property


        ''' <summary>
        ''' Declared Overloads so it shadows the inherited member; both getter and setter go
        ''' straight to m_CLS, so this class holds no connection string of its own.
        ''' </summary>
        Public Overloads Property ConnectionString As String
            Get
                Return m_CLS.ConnectionString
            End Get
            Set(value As String)
                m_CLS.ConnectionString = value
            End Set
        End Property
        ''' <summary>
        ''' Each GetEmailTemplate overload passes its arguments to the matching m_CLS overload
        ''' unchanged and returns its result as is, with no validation here.
        ''' </summary>
        Public Function GetEmailTemplate(Id As Integer) As EntityObjects.InternalBooks.CLS_EmailTemplateInfo Implements IInternalBook.GetEmailTemplate
            Return m_CLS.GetEmailTemplate(Id)
        End Function


        Public Function GetEmailTemplate(Name As String) As EntityObjects.InternalBooks.CLS_EmailTemplateInfo Implements IInternalBook.GetEmailTemplate
            Return m_CLS.GetEmailTemplate(Name)
        End Function


        ''' <summary>
        ''' The connection string given here is passed to m_CLS for this lookup only; the
        ''' ConnectionString property is not changed.
        ''' </summary>
        Public Function GetEmailTemplate(Name As String, ConnectionString As String) As EntityObjects.InternalBooks.CLS_EmailTemplateInfo Implements IInternalBook.GetEmailTemplate
            Return m_CLS.GetEmailTemplate(Name, ConnectionString)
        End Function


        ''' <summary>
        ''' Passing a transaction lets the lookup run inside the caller's open SqlTransaction.
        ''' </summary>
        Public Function GetEmailTemplate(Name As String, Transact As SqlClient.SqlTransaction) As EntityObjects.InternalBooks.CLS_EmailTemplateInfo Implements IInternalBook.GetEmailTemplate
            Return m_CLS.GetEmailTemplate(Name, Transact)
        End Function


        ''' <summary>
        ''' Validate either returns True or throws, so the insert or update always runs once
        ''' validation passes, and the result of m_CLS.Insert or m_CLS.Update is returned.
        ''' </summary>
        Public Function Save(EmailTemplateInfo As EntityObjects.InternalBooks.CLS_EmailTemplateInfo) As Integer Implements IInternalBook.Save
            Try
                If Validate(EmailTemplateInfo) Then
                    ' Id 0 marks a new record; for example, a template with Id 0 is inserted,
                    ' while one with Id 12 updates row 12.
                    If EmailTemplateInfo.Id = 0 Then
                        Return m_CLS.Insert(EmailTemplateInfo)
                    Else
                        Return m_CLS.Update(EmailTemplateInfo)
                    End If
                End If

            Catch ex As Exception
                ' The message is written to the console and the same exception is rethrown, so
                ' callers still see the failure.
                Console.WriteLine("CLS_EmailTemplate.Save: " & ex.Message)
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Unlike Save, this path runs no Validate, so name, sender, body and duplicate-name rules
        ''' are not checked before writing; only Id 0 against nonzero decides insert or update.
        ''' </summary>
        Public Function SaveDbMinetra(Id As Integer, Name As String, EmailSender As String, DisplayName As String, Subject As String, Body As String, ProgramSec As String, IdSec As Integer, SendViaMinetraWebService As Boolean) As Integer

            Try
                If Id = 0 Then
                    Return m_CLS.Insert(Name, EmailSender, DisplayName, Subject, Body, ProgramSec, IdSec, SendViaMinetraWebService)
                Else
                    Return m_CLS.Update(Id, Name, EmailSender, DisplayName, Subject, Body, ProgramSec, IdSec, SendViaMinetraWebService)
                End If
            Catch ex As Exception
                Console.WriteLine("CLS_EmailTemplate.Save: " & ex.Message)
                Throw ex
            End Try
        End Function


        ''' <summary>
        ''' Same as the overload above, but the insert or update joins the caller's transaction, so
        ''' commit or rollback stays with the caller.
        ''' </summary>
        Public Function SaveDbMinetra(Id As Integer, Name As String, EmailSender As String, DisplayName As String, Subject As String, Body As String, ProgramSec As String, IdSec As Integer, SendViaMinetraWebService As Boolean, Transact As SqlClient.SqlTransaction) As Integer

            Try
                If Id = 0 Then
                    Return m_CLS.Insert(Name, EmailSender, DisplayName, Subject, Body, ProgramSec, IdSec, SendViaMinetraWebService, Transact)
                Else
                    Return m_CLS.Update(Id, Name, EmailSender, DisplayName, Subject, Body, ProgramSec, IdSec, SendViaMinetraWebService, Transact)
                End If
            Catch ex As Exception
                Console.WriteLine("CLS_EmailTemplate.Save: " & ex.Message)
                Throw ex
            End Try
        End Function

        ''' <summary>
        ''' Checks run in a fixed order and the first failure throws, so only one message is
        ''' reported per call; a False result is never returned.
        ''' </summary>
        Private Function Validate(EmailTemplateInfo As EntityObjects.InternalBooks.CLS_EmailTemplateInfo) As Boolean

            Try
                If EmailTemplateInfo Is Nothing Then
                    Throw New Exception("EmailTemplateInfo is null")
                End If
                With EmailTemplateInfo
                    If String.IsNullOrEmpty(.Name) Then
                        Throw New Exception("The Name of template can not be null")
                    End If
                    If String.IsNullOrEmpty(.EmailSender) Then
                        Throw New Exception("Email Sender can't be null")
                    End If
                    ' Runs only after the null-or-empty check, so IsValidEmailAddress always
                    ' receives a non-empty sender.
                    If Not CLS_Email.IsValidEmailAddress(.EmailSender) Then
                        Throw New Exception("Invalid email sender Address")
                    End If


                    ' Subject is not checked here, so a template with an empty subject still
                    ' passes.
                    If String.IsNullOrEmpty(.DisplayName) Then
                        Throw New Exception("Display Name can't be null")
                    End If

                    If String.IsNullOrEmpty(.Body) Then
                        Throw New Exception("Body Message can't be empty")
                    End If

                    ' The duplicate-name lookup runs only for new templates (Id 0); updates skip
                    ' it.
                    If .Id = 0 Then
                        Dim email = m_CLS.GetEmailTemplate(.Name)

                        If email IsNot Nothing Then
                            ' A lookup result counts as a clash only if it has a positive Id, so a
                            ' returned object with Id 0 is treated as not found.
                            If email.Id > 0 Then
                                Throw New Exception(" exist an Email Template with the same Name")
                            End If
                        End If

                    End If

                End With

                Return True


            Catch ex As Exception
                ' Validation errors are logged to the console under the Validate tag and rethrown
                ' to Save or SendEmail.
                Console.WriteLine("CLS_EmailTemplate.Validate: " & ex.Message)
                Throw ex
            End Try


        End Function

        ''' <summary>
        ''' Returns 0 in every non-throwing case, because Return Nothing in an Integer function
        ''' yields 0.
        ''' </summary>
        Public Function SendEmail(EmailTemplateInfo As EntityObjects.InternalBooks.CLS_EmailTemplateInfo, TargetAddress As List(Of String)) As Integer

            Dim ClientConfig As CLS_WelraviaConfigurationInfo

            Try

                If (Validate(EmailTemplateInfo)) Then
                    With EmailTemplateInfo

                        ' A new CLS_ClientConfiguration is created on every call, so SMTP settings
                        ' are read again each time rather than cached here.
                        ClientConfig = New CLS_ClientConfiguration().GetConfig


                        ' This check comes before the target-list check, so a missing SMTP server
                        ' throws even when there is nobody to send to.
                        If String.IsNullOrEmpty(ClientConfig.SmtpServer) Then
                            Throw New Exception("SMTP address has not been defined ")
                        End If

                        ' A one-element array reused for each recipient, so every address gets its
                        ' own message and no recipient sees the others.
                        Dim DeclaredTomailAddressList(0) As String


                        ' A null or empty target list ends the call with 0 after validation and
                        ' the SMTP check, and nothing is sent.
                        If (TargetAddress Is Nothing OrElse TargetAddress.Count <= 0) Then Return Nothing

                        For Each item In TargetAddress

                            If item IsNot Nothing AndAlso item.Trim <> String.Empty AndAlso CLS_Email.IsValidEmailAddress(item) Then
                                DeclaredTomailAddressList(0) = item
                                Try
                                    ' The choice is made per template, so all recipients in one
                                    ' call go the same way.
                                    If (Not .SendViaMinetraWebService) Then

                                        CLS_Email.SendEmailMessage(ClientConfig.SmtpServer, ClientConfig.SmtpPort, ClientConfig.SmtpLogin, _
                                                       ClientConfig.SmtpPass, .EmailSender, .DisplayName, DeclaredTomailAddressList, .Subject, .Body)
                                    Else

                                        ' A new service proxy is built for each recipient, and it
                                        ' receives the address string itself rather than the
                                        ' array.
                                        Dim c As New MinetraToolService.Service1
                                        c.SendEmail(ClientConfig.SmtpServer, ClientConfig.SmtpPort, ClientConfig.SmtpLogin, ClientConfig.SmtpPass, .EmailSender, .DisplayName, .Subject, .Body, item)

                                    End If


                                Catch ex As Exception

                                    ' A failed send is rethrown at once, so the remaining
                                    ' addresses are not tried, while messages already sent stay
                                    ' sent.
                                    Throw ex
                                End Try

                            End If

                        Next
                    End With
                    Return Nothing
                End If

            Catch ex As Exception
                ' Logs under the Save tag, not SendEmail, before rethrowing.
                Console.WriteLine("CLS_EmailTemplate.Save: " & ex.Message)
                Throw ex

            End Try

        End Function

        ''' <summary>
        ''' Same flow as the overload above, but the SMTP settings come from the caller's
        ''' GeneralConfig, so no configuration is loaded here; a null GeneralConfig fails at the
        ''' SmtpServer check and is logged and rethrown.
        ''' </summary>
        Public Function SendEmail(EmailTemplateInfo As EntityObjects.InternalBooks.CLS_EmailTemplateInfo, TargetAddress As List(Of String), GeneralConfig As CLS_WelraviaConfigurationInfo) As Integer

            Try

                If (Validate(EmailTemplateInfo)) Then
                    With EmailTemplateInfo


                        If String.IsNullOrEmpty(GeneralConfig.SmtpServer) Then
                            Throw New Exception("SMTP address has not been defined ")
                        End If

                        ' Same single-slot array reuse as above: one separate message per valid
                        ' address.
                        Dim DeclaredTomailAddressList(0) As String


                        ' As above, this exit comes after the SMTP check, so an empty list returns
                        ' 0 only when an SMTP server is set.
                        If (TargetAddress Is Nothing OrElse TargetAddress.Count <= 0) Then Return Nothing

                        For Each item In TargetAddress

                            ' The same address filter as the other overload, applied item by item.
                            If item IsNot Nothing AndAlso item.Trim <> String.Empty AndAlso CLS_Email.IsValidEmailAddress(item) Then
                                DeclaredTomailAddressList(0) = item
                                Try
                                    If (Not .SendViaMinetraWebService) Then

                                        CLS_Email.SendEmailMessage(GeneralConfig.SmtpServer, GeneralConfig.SmtpPort, GeneralConfig.SmtpLogin, _
                                                       GeneralConfig.SmtpPass, .EmailSender, .DisplayName, DeclaredTomailAddressList, .Subject, .Body)
                                    Else

                                        Dim c As New MinetraToolService.Service1
                                        c.SendEmail(GeneralConfig.SmtpServer, GeneralConfig.SmtpPort, GeneralConfig.SmtpLogin, GeneralConfig.SmtpPass, .EmailSender, .DisplayName, .Subject, .Body, item)

                                    End If


                                Catch ex As Exception

                                    ' The first failing recipient stops the loop, and the
                                    ' exception reaches the outer handler.
                                    Throw ex
                                End Try

                            End If

                        Next
                    End With
                    Return Nothing
                End If

            Catch ex As Exception
                Console.WriteLine("CLS_EmailTemplate.Save: " & ex.Message)
                Throw ex

            End Try

        End Function
        ''' <summary>
        ''' The template object is passed to m_CLS.FindBy unchanged as the search criteria, and the
        ''' list it returns is passed back as is.
        ''' </summary>
        Public Function FindBy(Template As EntityObjects.InternalBooks.CLS_EmailTemplateInfo) As List(Of EntityObjects.InternalBooks.CLS_EmailTemplateInfo)
            Return m_CLS.FindBy(Template)
        End Function
        ''' <summary>
        ''' Returns the DataTable built by m_CLS without change.
        ''' </summary>
        Public Function GetSimpleHelpTable() As DataTable
            Return m_CLS.GetSimpleHelpTable()

        End Function
        ''' <summary>
        ''' Fixed string reported through IInternalBook; it is not computed.
        ''' </summary>
        Public ReadOnly Property Version As String Implements IInternalBook.Version
            Get
                Return "15.10.08"
            End Get
        End Property
        ''' <summary>
        ''' Always True, the same value as the m_FixedTableName constant.
        ''' </summary>
        Public ReadOnly Property FixedHeaderTable As Boolean Implements IInternalBook.FixedHeaderTable
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' Builds a new collection on each call, with eight fields in this order: Name,
        ''' EmailSender, DisplayName, Subject, Body, ProgramSec, IdSec, SendViaMinetraWebService.
        ''' </summary>
        Public Function GetTemplateFieldStruct() As BusinessLayer.CLS_Template_Field_Collection
            Try

                Dim structDef As New CLS_Template_Field_Collection
                ' One variable is reused, but each block assigns a new CLS_Template_Fields before
                ' filling it, so every entry added is a separate object.
                Dim fields As CLS_Template_Fields

                fields = New CLS_Template_Fields
                ' Fields share X 5, and Y mostly steps by 20 (5, 25, 45, 65, 85, 105) while
                ' TabIndex steps by 4 (0, 4, 8, 12, 16, 20).
                fields.Coord_X = 5
                fields.Coord_Y = 5
                fields.Description = "Template Name"
                fields.FieldName = "Name"
                fields.FieldType = TemplateFieldType.VarChar
                fields.isMandatory = True
                ' Length 50 matches the Name field's maximum here; the other lengths below are
                ' 100, 4000 for Body, and 50 for the web-service flag.
                fields.Length = 50
                fields.Letter = String.Empty
                fields.Read_Only = False
                fields.SectionType = "E"
                fields.TabIndex = 0
                fields.Width = 200
                structDef.Add(fields)

                ' Width is never set for EmailSender, so it keeps the default that
                ' CLS_Template_Fields gives.
                fields = New CLS_Template_Fields
                fields.Coord_X = 5
                fields.Coord_Y = 25
                fields.Description = "Email Sender"
                fields.FieldName = "EmailSender"
                fields.FieldType = TemplateFieldType.VarChar
                fields.isMandatory = True
                fields.Length = 100
                fields.Letter = String.Empty
                fields.Read_Only = False
                fields.SectionType = "E"
                fields.TabIndex = 4
                structDef.Add(fields)


                fields = New CLS_Template_Fields
                fields.Coord_X = 5
                fields.Coord_Y = 45
                fields.Description = "Display Name"
                fields.FieldName = "DisplayName"
                fields.FieldType = TemplateFieldType.VarChar
                fields.isMandatory = True
                fields.Length = 100
                fields.Letter = String.Empty
                fields.Read_Only = False
                fields.SectionType = "E"
                fields.TabIndex = 8
                fields.Width = 400
                structDef.Add(fields)

                fields = New CLS_Template_Fields
                fields.Coord_X = 5
                fields.Coord_Y = 65
                fields.Description = "Subject"
                fields.FieldName = "Subject"
                fields.FieldType = TemplateFieldType.VarChar
                fields.isMandatory = True
                fields.Length = 100
                fields.Letter = String.Empty
                fields.Read_Only = False
                fields.SectionType = "E"
                fields.TabIndex = 12
                fields.Width = 400
                structDef.Add(fields)


                fields = New CLS_Template_Fields
                fields.Coord_X = 5
                fields.Coord_Y = 85
                fields.Description = "Body"
                fields.FieldName = "Body"
                fields.FieldType = TemplateFieldType.VarChar
                fields.isMandatory = True
                fields.Length = 4000
                fields.Letter = String.Empty
                fields.Read_Only = False
                fields.SectionType = "E"
                fields.TabIndex = 16
                fields.Width = 400
                structDef.Add(fields)


                ' ProgramSec is listed with the description "SectionType"; its Y 85 and TabIndex
                ' 16 are the same values as the Body field.
                fields = New CLS_Template_Fields
                fields.Coord_X = 5
                fields.Coord_Y = 85
                fields.Description = "SectionType"
                fields.FieldName = "ProgramSec"
                fields.FieldType = TemplateFieldType.VarChar
                fields.isMandatory = True
                fields.Length = 100
                fields.Letter = String.Empty
                fields.Read_Only = False
                fields.SectionType = "E"
                fields.TabIndex = 16
                fields.Width = 400
                structDef.Add(fields)


                ' IdSec is declared as an Int field, and it also uses Y 85 and TabIndex 16.
                fields = New CLS_Template_Fields
                fields.Coord_X = 5
                fields.Coord_Y = 85
                fields.Description = "IdSec"
                fields.FieldName = "IdSec"
                fields.FieldType = TemplateFieldType.Int
                fields.isMandatory = True
                fields.Length = 100
                fields.Letter = String.Empty
                fields.Read_Only = False
                fields.SectionType = "E"
                fields.TabIndex = 16
                fields.Width = 400
                structDef.Add(fields)

                ' The Boolean SendViaMinetraWebService flag is described as an Int field, the only
                ' one with a non-empty Letter value.
                fields = New CLS_Template_Fields
                fields.Coord_X = 5
                fields.Coord_Y = 105
                fields.Description = "SendViaMinetraWebService"
                fields.FieldName = "SendViaMinetraWebService"
                fields.FieldType = TemplateFieldType.Int
                fields.isMandatory = True
                fields.Length = 50
                fields.Letter = "N"
                fields.Read_Only = False
                fields.SectionType = "E"
                fields.TabIndex = 20
                fields.Width = 112
                structDef.Add(fields)

                Return structDef

            Catch ex As Exception
                ' Any error while building the collection is logged under this method's name and
                ' rethrown.
                Console.WriteLine("CLS_EmailTemplate.GetTemplateFieldStruct: " & ex.Message)
                Throw ex

            End Try

        End Function
    End Class
End Namespace
