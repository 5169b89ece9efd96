Namespace eBOOK.BusinessLayer.InternalBooks
    ''' <summary>
    ''' Business component for notification recipients. Every read, save and delete goes through the
    ''' single data-layer instance below, and each overload only picks the connection or transaction
    ''' the data layer uses.
    ''' </summary>
    Public Class CLS_DestinatariosNotificacion_BAL
        Inherits eBook.BusinessLayer.CLS_InternalBook
        Implements eBook.BusinessLayer.InternalBooks.IInternalBook

#Region "Declaraciones"
        ''' <summary>
        ''' Created with the component, so each business object has its own data-layer instance and
        ''' connection string.
        ''' </summary>
        Protected m_DestinatariosNotificacion_DAL As New eBOOK.DataLayer.InternalBooks.CLS_DestinatariosNotificacion_DAL
#End Region

#Region "Propiedades"
        ''' <summary>
        ''' Get or Set ConnectionString for NASADB
        ''' </summary>
        Public Property ConnectionString As String
            Get
                ' Reads and writes pass straight through to the data-layer field, so this
                ' component keeps no copy of its own and the value lives only in
                ' m_DestinatariosNotificacion_DAL.
                Return Me.m_DestinatariosNotificacion_DAL.ConnectionString
            End Get
            Set(value As String)
                Me.m_DestinatariosNotificacion_DAL.ConnectionString = value
            End Set
        End Property

        ''' <summary>
        ''' Private, so BookName is reachable only through the IInternalBook interface.
        ''' </summary>
        Private ReadOnly Property BookName As String Implements eBook.BusinessLayer.InternalBooks.IInternalBook.BookName
            Get
                Return "Destinatarios de la Notificación"
            End Get
        End Property

        ''' <summary>
        ''' This is a fixed literal. Unlike BookName, this property is public on the class and
        ''' carries no Implements clause here.
        ''' </summary>
        Public ReadOnly Property BookDescription As String
            Get
                Return "Control de Destinatarios de la Notificación"
            End Get
        End Property

        Public ReadOnly Property Version As String
            Get
                Return "1.0.0"
            End Get
        End Property

        ''' <summary>
        ''' This always returns True, and nothing in this class can change it.
        ''' </summary>
        Public ReadOnly Property FixedHeaderTable As Boolean
            Get
                Return True
            End Get
        End Property
#End Region

#Region "Métodos"

        ''' <summary>
        ''' Builds the entry form's header fields in display order. Each field's position comes from
        ''' how many fields were added before it.
        ''' </summary>
        Public Function GetTemplateFieldStruct() As CLS_Template_Field_Collection

            ' The collection starts empty, so the first field reads Count as 0 and gets Coord_Y 5.
            Dim _Coll As New CLS_Template_Field_Collection
            ' One variable is reused for all four fields. Each block assigns it a New instance
            ' before setting properties, so a field already added to the collection is not altered
            ' by the next block.
            Dim _newTemplateField As eBook.BusinessLayer.CLS_Template_Fields

            ' Unlike the fields below, this one sets no TabIndex and no Length.
            _newTemplateField = New eBook.BusinessLayer.CLS_Template_Fields
            _newTemplateField.Description = My.Resources.Tab_Notificacion
            _newTemplateField.SectionType = eBook.BusinessLayer.CLS_Template_Fields.enuSectionType.Encabezado
            _newTemplateField.isMandatory = True
            _newTemplateField.FieldType = My.Resources.type_text
            ' FieldName and Description read the same resource, so this field's name is the same
            ' text as its label. The other three fields follow the same pattern.
            _newTemplateField.FieldName = My.Resources.Tab_Notificacion
            ' All four fields use Coord_X 5 and Width 112, so together they form a single
            ' left-aligned column.
            _newTemplateField.Coord_X = 5
            ' Coord_Y is read before Add, so the rows stack 21 units apart starting at 5: 5, 26,
            ' 47 and 68 for the four fields. Reordering or inserting a block shifts every field
            ' below it.
            _newTemplateField.Coord_Y = 5 + _Coll.Count * 21
            _newTemplateField.Width = 112
            ' Add raises Count by one, which moves the next field's Coord_Y down by 21.
            _Coll.Add(_newTemplateField)

            _newTemplateField = New eBOOK.BusinessLayer.CLS_Template_Fields
            _newTemplateField.Description = My.Resources.Tab_NotifTipoDestinatario
            _newTemplateField.SectionType = eBOOK.BusinessLayer.CLS_Template_Fields.enuSectionType.Encabezado
            _newTemplateField.isMandatory = True
            _newTemplateField.FieldType = My.Resources.type_text
            ' TabIndex comes from the DestinatariosNotificacion group of enuTabIndexDefault, so
            ' the tab order is set by that enum and not by the order the fields are added.
            _newTemplateField.TabIndex = eBOOK.BusinessLayer.CLS_Template_Fields.enuTabIndexDefault.DestinatariosNotificacion.NotifTipoDestinatario
            _newTemplateField.FieldName = My.Resources.Tab_NotifTipoDestinatario
            _newTemplateField.Coord_X = 5
            _newTemplateField.Coord_Y = 5 + _Coll.Count * 21
            _newTemplateField.Width = 112
            _Coll.Add(_newTemplateField)

            _newTemplateField = New eBOOK.BusinessLayer.CLS_Template_Fields
            _newTemplateField.Description = My.Resources.Tab_NotifDestinatarioName
            _newTemplateField.SectionType = eBOOK.BusinessLayer.CLS_Template_Fields.enuSectionType.Encabezado
            _newTemplateField.isMandatory = True
            ' The last two fields use the search type instead of text. They also set a Length: 50
            ' here and 100 for the e-mail field.
            _newTemplateField.FieldType = My.Resources.type_search
            _newTemplateField.Length = 50
            _newTemplateField.TabIndex = eBOOK.BusinessLayer.CLS_Template_Fields.enuTabIndexDefault.DestinatariosNotificacion.NotifDestinatarioName
            _newTemplateField.FieldName = My.Resources.Tab_NotifDestinatarioName
            _newTemplateField.Coord_X = 5
            _newTemplateField.Coord_Y = 5 + _Coll.Count * 21
            _newTemplateField.Width = 112
            _Coll.Add(_newTemplateField)

            ' This field does not set isMandatory, so only the first three fields are marked
            ' mandatory here.
            _newTemplateField = New eBOOK.BusinessLayer.CLS_Template_Fields
            _newTemplateField.Description = My.Resources.Tab_NotifDestinatarioEMail
            _newTemplateField.SectionType = eBOOK.BusinessLayer.CLS_Template_Fields.enuSectionType.Encabezado
            _newTemplateField.FieldType = My.Resources.type_search
            _newTemplateField.Length = 100
            _newTemplateField.TabIndex = eBOOK.BusinessLayer.CLS_Template_Fields.enuTabIndexDefault.DestinatariosNotificacion.NotifDestinatarioEMail
            _newTemplateField.FieldName = My.Resources.Tab_NotifDestinatarioEMail
            _newTemplateField.Coord_X = 5
            _newTemplateField.Coord_Y = 5 + _Coll.Count * 21
            _newTemplateField.Width = 112
            _Coll.Add(_newTemplateField)

            ' A new collection is built on each call, so a caller can change the returned fields
            ' without affecting later calls.
            Return _Coll

        End Function

        ''' <summary>
        ''' None of the read methods have a Try block, so any exception from the data layer reaches
        ''' the caller unchanged. Save and Delete, by contrast, wrap their errors in a new message.
        ''' </summary>
        Public Function GetEntityObject(Id As Integer) As eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info
            Return Me.m_DestinatariosNotificacion_DAL.GetEntityObject(Id)
        End Function

        ''' <summary>
        ''' The connection string argument is passed through for this call only. This method does
        ''' not assign the ConnectionString property.
        ''' </summary>
        Public Function GetEntityObject(Id As Integer, ConnectionString As String) As eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info
            Return Me.m_DestinatariosNotificacion_DAL.GetEntityObject(Id, ConnectionString)
        End Function

        ''' <summary>
        ''' This returns the data layer's DataTable for the given notification code as is, with no
        ''' filtering or checks in this class.
        ''' </summary>
        Public Function GetDestinatarios(NotificationCode As String) As DataTable
            Return Me.m_DestinatariosNotificacion_DAL.GetDestinatarios(NotificationCode)
        End Function

        ''' <summary>
        ''' The caller's CLS_SqlCommandWithTransaction is handed on as given. Nothing here commits,
        ''' rolls back or disposes it.
        ''' </summary>
        Public Function GetDestinatarios(NotificationCode As String, Transact As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction) As DataTable
            Return Me.m_DestinatariosNotificacion_DAL.GetDestinatarios(NotificationCode, Transact)
        End Function

        Public Function GetDestinatarios(NotificationCode As String, ConnectionString As String) As DataTable
            Return Me.m_DestinatariosNotificacion_DAL.GetDestinatarios(NotificationCode, ConnectionString)
        End Function

        ''' <summary>
        ''' The row goes to the data layer for mapping with no null check in this class.
        ''' </summary>
        Public Function GetEntityHeader(row As DataRow) As eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info
            Return Me.m_DestinatariosNotificacion_DAL.GetEntityHeader(row)
        End Function

        ''' <summary>
        ''' This returns the Id the data layer gives back from Insert, the entity's own Id after a
        ''' successful Update, or 0. For example, Id 0 goes to Insert. Id 7 with Update reporting 1
        ''' row returns 7. Id 7 with Update reporting 0 rows returns 0.
        ''' </summary>
        Public Function Save(EntityObject As eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info) As Integer

            Try
                ' The null check sits inside the Try, so a missing entity is caught below. It
                ' therefore reaches the caller wrapped in the Msg_ErrorGuardar text, with the
                ' EntityObject_Nothing message inside it.
                If EntityObject IsNot Nothing Then
                    With EntityObject
                        ' Nothing compares as the default value of Id's type, so for a numeric Id
                        ' a value of 0 means a new record and is inserted; any other value is
                        ' treated as an existing record to update.
                        If .Id = Nothing Then
                            ' On insert, the value returned is exactly what the data layer's
                            ' Insert returns. This class does not check it.
                            Return Me.m_DestinatariosNotificacion_DAL.Insert(EntityObject)
                        Else
                            ' An update that affects no rows returns 0 instead of the Id, so
                            ' callers can read 0 as "nothing saved" on both the insert and update
                            ' paths.
                            Return If(Me.m_DestinatariosNotificacion_DAL.Update(EntityObject) > 0, .Id, 0)
                        End If
                    End With
                Else
                    Throw New Exception(My.Resources.EntityObject_Nothing)
                End If
            Catch ex As Exception
                ' The new Exception carries only the formatted message and no InnerException. The
                ' original exception type and stack trace do not reach the caller.
                Throw New Exception(String.Format(My.Resources.Msg_ErrorGuardar, ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' This follows the same insert-or-update rule and return values as the first Save. The
        ''' data layer runs both Insert and Update with the given connection string.
        ''' </summary>
        Public Function Save(EntityObject As eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info, ConnectionString As String) As Integer

            Try
                If EntityObject IsNot Nothing Then
                    With EntityObject
                        If .Id = Nothing Then
                            Return Me.m_DestinatariosNotificacion_DAL.Insert(EntityObject, ConnectionString)
                        Else
                            Return If(Me.m_DestinatariosNotificacion_DAL.Update(EntityObject, ConnectionString) > 0, .Id, 0)
                        End If
                    End With
                Else
                    Throw New Exception(My.Resources.EntityObject_Nothing)
                End If
            Catch ex As Exception
                Throw New Exception(String.Format(My.Resources.Msg_ErrorGuardar, ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' This follows the same insert-or-update rule, run inside the caller's
        ''' CLS_SqlCommandWithTransaction. Committing or rolling back is not done here.
        ''' </summary>
        Public Function Save(EntityObject As eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info, Transact As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction) As Integer

            Try
                If EntityObject IsNot Nothing Then
                    With EntityObject
                        If .Id = Nothing Then
                            Return Me.m_DestinatariosNotificacion_DAL.Insert(EntityObject, Transact)
                        Else
                            Return If(Me.m_DestinatariosNotificacion_DAL.Update(EntityObject, Transact) > 0, .Id, 0)
                        End If
                    End With
                Else
                    Throw New Exception(My.Resources.EntityObject_Nothing)
                End If
            Catch ex As Exception
                Throw New Exception(String.Format(My.Resources.Msg_ErrorGuardar, ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' This overload takes a plain SqlClient.SqlTransaction instead of the
        ''' CLS_SqlCommandWithTransaction wrapper. Its rules and return values match the other Save
        ''' overloads.
        ''' </summary>
        Public Function Save(EntityObject As eBOOK.EntityObjects.InternalBooks.CLS_DestinatariosNotificacion_Info, Transact As SqlClient.SqlTransaction) As Integer

            Try
                If EntityObject IsNot Nothing Then
                    With EntityObject
                        If .Id = Nothing Then
                            Return Me.m_DestinatariosNotificacion_DAL.Insert(EntityObject, Transact)
                        Else
                            Return If(Me.m_DestinatariosNotificacion_DAL.Update(EntityObject, Transact) > 0, .Id, 0)
                        End If
                    End With
                Else
                    Throw New Exception(My.Resources.EntityObject_Nothing)
                End If
            Catch ex As Exception
                Throw New Exception(String.Format(My.Resources.Msg_ErrorGuardar, ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' This returns the data layer's Boolean as is. Any failure is rethrown with the
        ''' Msg_ErrorEliminar text and only the original message, with no InnerException.
        ''' </summary>
        Public Function Delete(Id As Integer) As Boolean

            Try
                Return Me.m_DestinatariosNotificacion_DAL.Delete(Id)
            Catch ex As Exception
                Throw New Exception(String.Format(My.Resources.Msg_ErrorEliminar, ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' This is the same as Delete(Id), except the data layer runs it with the given connection
        ''' string.
        ''' </summary>
        Public Function Delete(Id As Integer, ConnectionString As String) As Boolean

            Try
                Return Me.m_DestinatariosNotificacion_DAL.Delete(Id, ConnectionString)
            Catch ex As Exception
                Throw New Exception(String.Format(My.Resources.Msg_ErrorEliminar, ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' Both transaction overloads of Delete take Id as a String, while the connection overloads
        ''' take an Integer. For example, "12" is converted to 12 before reaching the data layer.
        ''' </summary>
        Public Function Delete(Id As String, Transact As SqlClient.SqlTransaction) As Boolean

            Try
                ' CInt runs inside the Try, so a non-numeric Id string is reported as a delete
                ' error rather than a conversion error.
                Return Me.m_DestinatariosNotificacion_DAL.Delete(CInt(Id), Transact)
            Catch ex As Exception
                Throw New Exception(String.Format(My.Resources.Msg_ErrorEliminar, ex.Message))
            End Try

        End Function

        ''' <summary>
        ''' This converts the Id and wraps errors the same way as the SqlTransaction overload. It
        ''' passes the CLS_SqlCommandWithTransaction wrapper on to the data layer instead.
        ''' </summary>
        Public Function Delete(Id As String, Transact As PROCNASA.DataAccess.CLS_SqlCommandWithTransaction) As Boolean

            Try
                Return Me.m_DestinatariosNotificacion_DAL.Delete(CInt(Id), Transact)
            Catch ex As Exception
                Throw New Exception(String.Format(My.Resources.Msg_ErrorEliminar, ex.Message))
            End Try

        End Function

#End Region
    End Class
End Namespace
