' Business-layer wrapper for notification records, which also describes the form template used to
' edit them. It holds one data-layer object and forwards reads, id lookups, saves and deletes to
' it. The overloads use that object's stored connection string, an explicit connection string, or
' a transaction supplied by the caller. Save picks insert or update from the entity's Id and
' rethrows any failure with a Spanish prefix message, and NotificationExists is built on GetId.
' GetTemplateFieldStruct returns a fixed list of twelve detail fields stacked in one vertical
' column, while the identity properties return constant values.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks
Imports System.Data.SqlClient

Namespace eBOOK.BusinessLayer.InternalBooks


    ''' <summary>
    ''' Only BookName is bound to IInternalBook through an Implements clause here; BookDescription,
    ''' Version and FixedHeaderTable are ordinary public members of this class.
    ''' </summary>
    Public Class CLS_Notificacion_BAL
        Inherits CLS_InternalBook
        Implements IInternalBook

#Region "Miembros"
        ''' <summary>
        ''' Created with the instance and never replaced, so every data call in this class goes to
        ''' this single data-layer object, and ConnectionString reads and writes its setting.
        ''' </summary>
        Protected m_Notificacion_DAL As New CLS_Notificacion_DAL
#End Region

#Region "Propiedades"
        ''' <summary>
        ''' Holds no value of its own: both get and set go straight to the data-layer object, so a
        ''' value set here stays with that object for later calls on this instance.
        ''' </summary>
        Public Property ConnectionString() As String
            Get
                Return m_Notificacion_DAL.ConnectionString
            End Get
            Set(ByVal value As String)
                m_Notificacion_DAL.ConnectionString = value
            End Set
        End Property
#End Region

#Region "Inicializadores"

        ''' <summary>
        ''' Private, so callers can reach it only through an IInternalBook reference; it returns the
        ''' fixed key NOTIFICATION, while BookDescription carries the Spanish display text.
        ''' </summary>
        Private ReadOnly Property BookName() As String Implements eBook.BusinessLayer.InternalBooks.IInternalBook.BookName
            Get
                Return "NOTIFICATION"
            End Get
        End Property

        Public ReadOnly Property BookDescription() As String
            Get
                Return "Notificacion"
            End Get
        End Property

        ''' <summary>
        ''' Constant string; nothing in this class parses or compares it.
        ''' </summary>
        Public ReadOnly Property Version() As String
            Get
                Return "1.0.001.22012010"
            End Get
        End Property

        ''' <summary>
        ''' Constant True; this class does not read it anywhere itself.
        ''' </summary>
        Public ReadOnly Property FixedHeaderTable() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Builds a fresh collection on every call, so callers can change the returned fields
        ''' without affecting later calls. Every field is a Details-section field at X 5 with width
        ''' 112. Y is derived from how many fields are already in the collection, so the order of
        ''' the Add calls sets the on-screen order. Field names and descriptions come from
        ''' CLS_Notificacion_Info.ColName, which ties each field to an entity column.
        ''' </summary>
        Public Function GetTemplateFieldStruct() As CLS_Template_Field_Collection
            Dim col As New CLS_Template_Field_Collection
            Dim field As CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields

            field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields()
            field.Description = CLS_Notificacion_Info.ColName.NotificationCode.ToString
            field.SectionType = CLS_Template_Fields.Enumtype.Details
            field.isMandatory = True
            field.FieldType = CLS_Template_Fields.EnumFieldType.TextBox
            field.FieldName = CLS_Notificacion_Info.ColName.NotificationCode.ToString
            field.Coord_X = 5
            ' The row pitch is 21. With col.Count at 0 the first field sits at Y 5 and the second
            ' at 26. The twelfth field, with Count 11, sits at 5 + 231 = 236. Inserting or
            ' removing a block shifts every field after it.
            field.Coord_Y = 5 + (col.Count * 21)
            field.Width = 112
            col.Add(field)

            field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields()
            field.Description = CLS_Notificacion_Info.ColName.NotificationCategory.ToString
            field.SectionType = CLS_Template_Fields.Enumtype.Details
            field.isMandatory = True
            field.FieldType = CLS_Template_Fields.EnumFieldType.TextBox
            ' TabIndex is set by hand in each block rather than derived from col.Count like Y, so
            ' moving a block changes its position on screen but not its tab order.
            field.TabIndex = 4
            field.FieldName = CLS_Notificacion_Info.ColName.NotificationCategory.ToString
            field.Coord_X = 5
            field.Coord_Y = 5 + (col.Count * 21)
            field.Width = 112
            ' The help id is fetched from CLS_ProcesoModulo_BAL while the template is being built,
            ' so GetorCreateHelpProcessCode runs again on every call to this method.
            field.HelpId = CLS_ProcesoModulo_BAL.GetorCreateHelpProcessCode()
            col.Add(field)

            field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields()
            field.Description = CLS_Notificacion_Info.ColName.NotificationTitle.ToString
            field.SectionType = CLS_Template_Fields.Enumtype.Details
            field.isMandatory = True
            field.FieldType = CLS_Template_Fields.EnumFieldType.Char
            ' Length is set only on some Char fields (100, 500, 1000); the other fields keep
            ' whatever default the template field class gives them.
            field.Length = 100
            field.TabIndex = 8
            field.FieldName = CLS_Notificacion_Info.ColName.NotificationTitle.ToString
            field.Coord_X = 5
            field.Coord_Y = 5 + (col.Count * 21)
            field.Width = 112
            col.Add(field)

            field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields()
            field.Description = CLS_Notificacion_Info.ColName.NotificationDescription.ToString
            field.SectionType = CLS_Template_Fields.Enumtype.Details
            field.FieldType = CLS_Template_Fields.EnumFieldType.Char
            field.Length = 500
            field.TabIndex = 12
            field.FieldName = CLS_Notificacion_Info.ColName.NotificationDescription.ToString
            field.Coord_X = 5
            field.Coord_Y = 5 + (col.Count * 21)
            field.Width = 112
            col.Add(field)

            field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields()
            field.Description = CLS_Notificacion_Info.ColName.ValidityDate.ToString
            field.SectionType = CLS_Template_Fields.Enumtype.Details
            field.isMandatory = True
            field.FieldType = CLS_Template_Fields.EnumFieldType.TextBox
            field.TabIndex = 16
            field.FieldName = CLS_Notificacion_Info.ColName.ValidityDate.ToString
            field.Coord_X = 5
            field.Coord_Y = 5 + (col.Count * 21)
            field.Width = 112
            col.Add(field)

            field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields()
            field.Description = CLS_Notificacion_Info.ColName.ValidateUntil.ToString
            field.SectionType = CLS_Template_Fields.Enumtype.Details
            field.isMandatory = True
            field.FieldType = CLS_Template_Fields.EnumFieldType.Char
            field.TabIndex = 16
            field.FieldName = CLS_Notificacion_Info.ColName.ValidateUntil.ToString
            field.Coord_X = 5
            field.Coord_Y = 5 + (col.Count * 21)
            field.Width = 112
            ' As with the category field, the help code is fetched at build time, here from
            ' CLS_Sender_BAL.
            field.HelpId = CLS_Sender_BAL.GetorCreateHelpSendersCode()
            col.Add(field)

            field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields()
            field.Description = CLS_Notificacion_Info.ColName.HistoricType.ToString
            field.SectionType = CLS_Template_Fields.Enumtype.Details
            field.FieldType = CLS_Template_Fields.EnumFieldType.Char
            field.Length = 100
            field.TabIndex = 20
            field.FieldName = CLS_Notificacion_Info.ColName.HistoricDescription.ToString
            field.Coord_X = 5
            field.Coord_Y = 5 + (col.Count * 21)
            field.Width = 112
            col.Add(field)

            field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields()
            field.Description = CLS_Notificacion_Info.ColName.HistoricDefeatCode.ToString
            field.SectionType = CLS_Template_Fields.Enumtype.Details
            field.isMandatory = True
            field.FieldType = CLS_Template_Fields.EnumFieldType.Char
            field.TabIndex = 16
            field.FieldName = CLS_Notificacion_Info.ColName.HistoricDefeatCode.ToString
            field.Coord_X = 5
            field.Coord_Y = 5 + (col.Count * 21)
            field.Width = 112
            col.Add(field)

            field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields()
            field.Description = CLS_Notificacion_Info.ColName.EntryDate.ToString
            field.SectionType = CLS_Template_Fields.Enumtype.Details
            field.FieldType = CLS_Template_Fields.EnumFieldType.[DateTime]
            field.TabIndex = 24
            field.Letter = "C"
            field.FieldName = CLS_Notificacion_Info.ColName.EntryDate.ToString
            field.Coord_X = 5
            field.Coord_Y = 5 + (col.Count * 21)
            field.Width = 112
            col.Add(field)

            field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields()
            field.Description = CLS_Notificacion_Info.ColName.IsActive.ToString
            field.SectionType = CLS_Template_Fields.Enumtype.Details
            field.FieldType = CLS_Template_Fields.EnumFieldType.[Boolean]
            field.TabIndex = 32
            field.FieldName = CLS_Notificacion_Info.ColName.IsActive.ToString
            field.Coord_X = 5
            field.Coord_Y = 5 + (col.Count * 21)
            field.Width = 112
            ' DefaultValue is a string even for this Boolean field; S is the only default value
            ' set anywhere in this template.
            field.DefaultValue = "S"
            col.Add(field)

            field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields()
            field.Description = CLS_Notificacion_Info.ColName.Notes.ToString
            field.SectionType = CLS_Template_Fields.Enumtype.Details
            field.FieldType = CLS_Template_Fields.EnumFieldType.Char
            field.Length = 1000
            field.TabIndex = 33
            field.FieldName = CLS_Notificacion_Info.ColName.Notes.ToString
            field.Coord_X = 5
            field.Coord_Y = 5 + (col.Count * 21)
            field.Width = 112
            col.Add(field)

            field = New CoreFoundation.eBook.BusinessLayer.CLS_Template_Fields()
            field.Description = CLS_Notificacion_Info.ColName.Body.ToString
            field.SectionType = CLS_Template_Fields.Enumtype.Details
            field.FieldType = CLS_Template_Fields.EnumFieldType.Char
            field.Length = 1000
            field.TabIndex = 36
            field.FieldName = CLS_Notificacion_Info.ColName.Body.ToString
            field.Coord_X = 5
            field.Coord_Y = 5 + (col.Count * 21)
            field.Width = 112
            col.Add(field)

            Return col
        End Function

#End Region

        ''' <summary>
        ''' The lookup and listing methods forward directly to the data layer with no checks and no
        ''' exception wrapping, unlike Save and Delete, so data-layer exceptions reach the caller
        ''' unchanged.
        ''' </summary>
        Public Function GetEntityObject(ByVal Id As Integer) As CLS_Notificacion_Info
            Return m_Notificacion_DAL.GetEntityObject(Id)
        End Function

        Public Function GetEntityObject(ByVal Id As Integer, ByVal ConnectionString As String) As CLS_Notificacion_Info
            Return m_Notificacion_DAL.GetEntityObject(Id, ConnectionString)
        End Function

        Public Function GetAllNotificacion() As DataTable
            Return m_Notificacion_DAL.GetAllNotificacion()
        End Function

        Public Function GetAllNotificacion(ByVal ConnectionString As String) As DataTable
            Return m_Notificacion_DAL.GetAllNotificacion(ConnectionString)
        End Function

        ''' <summary>
        ''' The three overloads match the data layer's: the stored connection, an explicit
        ''' connection string, or an open SqlTransaction passed through as given.
        ''' </summary>
        Public Function GetId(ByVal NotificationCode As String) As Integer
            Return m_Notificacion_DAL.GetId(NotificationCode)
        End Function

        Public Function GetId(ByVal NotificationCode As String, ByVal ConnectionString As String) As Integer
            Return m_Notificacion_DAL.GetId(NotificationCode, ConnectionString)
        End Function

        Public Function GetId(ByVal NotificationCode As String, ByVal Transact As SqlTransaction) As Integer
            Return m_Notificacion_DAL.GetId(NotificationCode, Transact)
        End Function

        ''' <summary>
        ''' A notification exists when GetId returns more than zero, so an id of 0 or below counts
        ''' as absent. The overload chosen decides which connection or transaction the lookup uses.
        ''' </summary>
        Public Function NotificationExists(ByVal NotificationCode As String) As Boolean
            Return GetId(NotificationCode) > 0
        End Function

        Public Function NotificationExists(ByVal NotificationCode As String, ByVal ConnectionString As String) As Boolean
            Return GetId(NotificationCode, ConnectionString) > 0
        End Function

        Public Function NotificationExists(ByVal NotificationCode As String, ByVal Transact As SqlTransaction) As Boolean
            Return GetId(NotificationCode, Transact) > 0
        End Function

        ''' <summary>
        ''' Turns one DataRow into an entity by handing it to the data layer; there is no null or
        ''' column check at this level.
        ''' </summary>
        Public Function GetEntityHeader(ByVal row As DataRow) As CLS_Notificacion_Info
            Return m_Notificacion_DAL.GetEntityHeader(row)
        End Function

        ''' <summary>
        ''' An Id of 0 marks a new record, and the method returns whatever Insert returns. Any other
        ''' Id is an update: the result is that Id when Update reports more than zero, otherwise 0.
        ''' For example, an entity with Id 7 whose update affects no row returns 0. Only the message
        ''' text of a caught exception is carried into the new one.
        ''' </summary>
        Public Function Save(ByVal EntityObject As CLS_Notificacion_Info) As Integer
            Try
                ' This reads as Not (EntityObject Is Nothing), because Is binds tighter than Not.
                ' A Nothing entity throws, and the same Catch catches it, so the caller sees the
                ' save-failure text followed by the invalid-object text.
                If (Not (EntityObject) Is Nothing) Then
                    Dim tmpEntity = EntityObject
                    If (tmpEntity.Id = 0) Then  ' Nuevo
                        Return m_Notificacion_DAL.Insert(EntityObject)
                    Else                        ' Actualizacion
                        Return If((m_Notificacion_DAL.Update(EntityObject) > 0), tmpEntity.Id, 0)
                    End If
                Else
                    Throw New Exception("Objeto responsable invÃ¡lido.")
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("No se pudo guardar la notificacion. {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Same rules as the first Save, with the connection string passed through to both Insert
        ''' and Update.
        ''' </summary>
        Public Function Save(ByVal EntityObject As CLS_Notificacion_Info, ByVal ConnectionString As String) As Integer
            Try
                If (Not (EntityObject) Is Nothing) Then
                    Dim tmpEntity = EntityObject
                    If (tmpEntity.Id = 0) Then  ' Nuevo
                        Return m_Notificacion_DAL.Insert(EntityObject, ConnectionString)
                    Else                        ' Actualizacion
                        Return If((m_Notificacion_DAL.Update(EntityObject, ConnectionString) > 0), tmpEntity.Id, 0)
                    End If
                Else
                    Throw New Exception("Objeto responsable invÃ¡lido.")
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("No se pudo guardar la notificacion. {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Same rules, run through the CLS_SqlCommandWithTransaction wrapper. Nothing here commits
        ''' or rolls back, so that stays with whoever owns the wrapper.
        ''' </summary>
        Public Function Save(ByVal EntityObject As CLS_Notificacion_Info, ByVal Transact As LORVAVEX.EVRERA.DataAccess.CLS_SqlCommandWithTransaction) As Integer
            Try
                If (Not (EntityObject) Is Nothing) Then
                    Dim tmpEntity = EntityObject
                    If (tmpEntity.Id = 0) Then  ' Nuevo
                        Return m_Notificacion_DAL.Insert(EntityObject, Transact)
                    Else                        ' Actualizacion
                        Return If((m_Notificacion_DAL.Update(EntityObject, Transact) > 0), tmpEntity.Id, 0)
                    End If
                Else
                    Throw New Exception("Objeto responsable invÃ¡lido.")
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("No se pudo guardar la notificacion. {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Same rules with a plain SqlTransaction. This method neither commits nor rolls back, so
        ''' after a rethrown error the caller decides what happens to the transaction.
        ''' </summary>
        Public Function Save(ByVal EntityObject As CLS_Notificacion_Info, ByVal Transact As SqlTransaction) As Integer
            Try
                If (Not (EntityObject) Is Nothing) Then
                    Dim tmpEntity = EntityObject
                    If (tmpEntity.Id = 0) Then  ' Nuevo
                        Return m_Notificacion_DAL.Insert(EntityObject, Transact)
                    Else                        ' Actualizacion
                        Return If((m_Notificacion_DAL.Update(EntityObject, Transact) > 0), tmpEntity.Id, 0)
                    End If
                Else
                    Throw New Exception("Objeto responsable invÃ¡lido.")
                End If
            Catch ex As Exception
                Throw New Exception(String.Format("No se pudo guardar la notificacion. {0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Deletes by NotificationCode rather than by Id, inside the caller's transaction, and
        ''' returns the data layer's flag unchanged. Failures are rethrown as a new exception whose
        ''' text is a Spanish prefix followed by the original message.
        ''' </summary>
        Public Function Delete(ByVal NotificationCode As String, ByVal Transact As SqlTransaction) As Boolean
            Try
                Dim success As Boolean = m_Notificacion_DAL.Delete(NotificationCode, Transact)
                Return success
            Catch ex As Exception
                Throw New Exception(String.Format("No se pudo eliminar la notificacion.{0}", ex.Message))
            End Try
        End Function

        ''' <summary>
        ''' Same wrapping as Delete, but it calls the data layer's DeleteDbMinetra. Its error text
        ''' names DBMinetra so callers can tell the two deletes apart.
        ''' </summary>
        Public Function DeleteDbMinetra(ByVal NotificationCode As String, ByVal Transact As SqlTransaction) As Boolean
            Try
                Dim success As Boolean = m_Notificacion_DAL.DeleteDbMinetra(NotificationCode, Transact)
                Return success
            Catch ex As Exception
                Throw New Exception(String.Format("No se pudo eliminar la notificacion desde DBMinetra.{0}", ex.Message))
            End Try
        End Function

    End Class

End Namespace
