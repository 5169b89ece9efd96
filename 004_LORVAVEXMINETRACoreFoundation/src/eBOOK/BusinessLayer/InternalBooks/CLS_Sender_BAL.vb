' Business-layer wrapper for the sender internal book that passes reads and writes of sender
' records to the CLS_Sender_DAL held in m_Sender_DAL, whose connection string the ConnectionString
' property exposes. Each data method comes in up to three overloads: default connection, explicit
' connection string, or an open SqlTransaction. Each overload hands its arguments to the matching
' DAL call. Around that, the class describes the book's header template, seeds a default header
' row when the table is empty, and, through a shared method, finds or registers the help-table
' entry for senders.
Imports System.Data.SqlClient

Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.DataLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.Entities
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.EntityObjects.InternalBooks

Namespace eBOOK.BusinessLayer.InternalBooks
Public Class CLS_Sender_BAL : Inherits CLS_InternalBook : Implements IInternalBook

    ''' <summary>
    ''' Every instance data method routes through this one DAL object, so setting ConnectionString
    ''' on this class changes the same DAL state that the overloads without a connection-string
    ''' parameter call into.
    ''' </summary>
    Protected m_Sender_DAL As New CLS_Sender_DAL

    Public Overloads Property ConnectionString() As String
        Get
            Return m_Sender_DAL.ConnectionString
        End Get
        Set(ByVal value As String)
            m_Sender_DAL.ConnectionString = value
        End Set
    End Property
    Public Overloads ReadOnly Property BookName As String
        Get
            Return DB_INTERNAL_BOOK_NAME
        End Get
    End Property
    Public Overloads ReadOnly Property BookDescription As String
        Get
            Return [DESCRIPTION]
        End Get
    End Property
    Public Overloads ReadOnly Property Version As String
        Get
            Return DB_VERSION
        End Get
    End Property
    Public Overloads ReadOnly Property FixedHeaderTable As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Builds the three header ("E") fields in display order. Each Coord_Y is taken from the
    ''' collection count before that field's Add, so fields stack one LINEHEIGHT apart starting at
    ''' 5: the first at 5, the second at 5 + LINEHEIGHT, the third at 5 + 2 × LINEHEIGHT. Reordering
    ''' or inserting an Add shifts every later field.
    ''' </summary>
    Public Overloads Function GetTemplateFieldStruct() As CLS_Template_Field_Collection
        Dim _Template_Field_Collection As New CLS_Template_Field_Collection
        Dim fld As New CLS_Template_Fields
        fld.Description = DB_COLUMN_SECUENCIAL
        fld.SectionType = "E"
        fld.isMandatory = True
        fld.FieldType = CSTYPENUMBER
        fld.FieldName = DB_COLUMN_SECUENCIAL
        fld.Coord_X = 5
        fld.Coord_Y = 5 + _Template_Field_Collection.Count * LINEHEIGHT
        fld.Width = VARIABLEWIDTH
        _Template_Field_Collection.Add(fld)
        fld = New CLS_Template_Fields
        fld.Description = DB_COLUMN_CODE
        fld.SectionType = "E"
        fld.isMandatory = True
        fld.FieldType = CSTYPESTRING
        fld.Length = SMALLLENGHTCODE
        fld.TabIndex = 4
        fld.FieldName = DB_COLUMN_CODE
        fld.Coord_X = 5
        fld.Coord_Y = 5 + _Template_Field_Collection.Count * LINEHEIGHT
        fld.Width = VARIABLEWIDTH
        _Template_Field_Collection.Add(fld)
        fld = New CLS_Template_Fields
        ' isMandatory is not set for this field, unlike the two fields above.
        fld.Description = DB_COLUMN_DESCRIPTION
        fld.SectionType = "E"
        fld.FieldType = CSTYPESTRING
        fld.Length = MEDIUMLENGHT
        fld.TabIndex = 8
        fld.FieldName = DB_COLUMN_DESCRIPTION
        fld.Coord_X = 5
        fld.Coord_Y = 5 + _Template_Field_Collection.Count * LINEHEIGHT
        fld.Width = VARIABLEWIDTH
        _Template_Field_Collection.Add(fld)

        Return _Template_Field_Collection
    End Function
    ''' <summary>
    ''' Seeds the header table with one default row only when the table exists and has no rows, so
    ''' repeated calls leave existing data untouched. The new row is written back through Update on
    ''' the book dataset.
    ''' </summary>
    Public Overloads Sub InsertaRegistrosDefault()
        Const TABLE_CODE_FIRTS_ROW_VALUE As String = "OFI"
        Const TABLE_DESCRIPTION_FIRTS_ROW_VALUE As String = "Origen o Flujo del Documento"
        Const TABLE_VALIDITY_FIRST_ROW_VALUE As String = "A"
        Try
            Dim _CLS_BookDataset = New CLS_BookDataset(DB_INTERNAL_BOOK_NAME, HEADERTABLENAME)

            If _CLS_BookDataset.HeaderTable IsNot Nothing Then
                If _CLS_BookDataset.HeaderTable.Rows.Count = 0 Then
                    Dim newRow As DataRow = _CLS_BookDataset.HeaderTable.NewRow()

                    newRow(DB_COLUMN_CODE) = TABLE_CODE_FIRTS_ROW_VALUE
                    newRow(DB_COLUMN_DESCRIPTION) = TABLE_DESCRIPTION_FIRTS_ROW_VALUE
                    newRow(DB_COLUMN_VALIDITY) = TABLE_VALIDITY_FIRST_ROW_VALUE

                    _CLS_BookDataset.HeaderTable.Rows.Add(newRow)
                    _CLS_BookDataset.Update()
                End If


            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' These read methods add no logic of their own: each passes its arguments straight to the
    ''' same-named DAL method.
    ''' </summary>
    Public Overloads Function GetEntityObject(ByVal Id As Integer) As CLS_ProcesoModulo_Info
        Return m_Sender_DAL.GetEntityObject(Id)
    End Function
    Public Overloads Function GetEntityObject(ByVal Id As Integer, ByVal ConnectionString As String) As CLS_ProcesoModulo_Info
        Return m_Sender_DAL.GetEntityObject(Id, ConnectionString)
    End Function
    Public Overloads Function GetSenders(ByVal ConnectionString As String) As DataTable
        Return m_Sender_DAL.GetSenders(ConnectionString)
    End Function
    Public Overloads Function GetSenders() As DataTable
        Return m_Sender_DAL.GetSenders
    End Function
    Public Overloads Function GetId(ByVal Code As String) As Integer
        Return m_Sender_DAL.GetId(Code)
    End Function
    Public Overloads Function GetId(ByVal Code As String, ByVal ConnectionString As String) As Integer
        Return m_Sender_DAL.GetId(Code, ConnectionString)
    End Function
    Public Overloads Function GetId(ByVal Code As String, ByVal Transact As SqlTransaction) As Integer
        Return m_Sender_DAL.GetId(Code, Transact)
    End Function
    ''' <summary>
    ''' Existence is inferred from GetId: any Id greater than zero counts as present, so a DAL
    ''' result of 0 or less means no sender with that code.
    ''' </summary>
    Public Overloads Function SenderExists(ByVal Code As String) As Boolean
        Return GetId(Code) > 0
    End Function
    Public Overloads Function SenderExists(ByVal Code As String, ByVal ConnectionString As String) As Boolean
        Return GetId(Code, ConnectionString) > 0
    End Function
    Public Overloads Function SenderExists(ByVal Code As String, ByVal Transact As SqlTransaction) As Boolean
        Return GetId(Code, Transact) > 0
    End Function
    ''' <summary>
    ''' Chooses insert or update from the entity's Id. Id 0 means new, and the DAL Insert result is
    ''' returned. Any other Id updates and returns that same Id when at least one row was affected,
    ''' else 0. For example, Id 12 with one row updated returns 12, and with none returns 0.
    ''' </summary>
    Public Overloads Function Save(ByVal EntityObject As CLS_Sender_Info) As Integer
        Try
            If EntityObject IsNot Nothing Then
                With EntityObject
                    If .Id = 0 Then
                        Return m_Sender_DAL.Insert(EntityObject)
                    Else
                        Return If((m_Sender_DAL.Update(EntityObject) > 0), .Id, 0)
                    End If
                End With
            Else
                Throw New Exception("Objeto enviado nulo.")
            End If
        Catch ex As Exception
            ' Every failure, including the null check above, is rethrown as a new Exception with a
            ' prefixed message, e.g. "Save--> Objeto enviado nulo.". Only the message text is
            ' carried over.
            Throw New Exception(String.Format("Save--> {0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Same insert/update rule as above, run against the given connection string.
    ''' </summary>
    Public Overloads Function Save(ByVal EntityObject As CLS_Sender_Info, ByVal ConnectionString As String) As Integer
        Try
            If EntityObject IsNot Nothing Then
                With EntityObject
                    If .Id = 0 Then
                        Return m_Sender_DAL.Insert(EntityObject, ConnectionString)
                    Else
                        Return If((m_Sender_DAL.Update(EntityObject, ConnectionString) > 0), .Id, 0)
                    End If
                End With
            Else
                Throw New Exception("Objeto enviado nulo.")
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("Save--> {0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Same rule again, with the DAL call joining the caller's SqlTransaction.
    ''' </summary>
    Public Overloads Function Save(ByVal EntityObject As CLS_Sender_Info, ByVal Transact As SqlTransaction) As Integer
        Try
            If EntityObject IsNot Nothing Then
                With EntityObject
                    If .Id = 0 Then
                        Return m_Sender_DAL.Insert(EntityObject, Transact)
                    Else
                        Return If((m_Sender_DAL.Update(EntityObject, Transact) > 0), .Id, 0)
                    End If
                End With
            Else
                Throw New Exception("Objeto enviado nulo.")
            End If
        Catch ex As Exception
            Throw New Exception(String.Format("Save--> {0}", ex.Message))
        End Try
    End Function
    ''' <summary>
    ''' Shared, so it uses no instance state. It returns the Id of the help-table entry whose
    ''' Description is the sender book name, creating that entry when none exists. If the book is
    ''' not found or its Id is not positive, no Return is reached and the function yields 0, the
    ''' Integer default.
    ''' </summary>
    Public Shared Function GetorCreateHelpSendersCode() As Integer
        Try
            Dim objBook As New CLS_Book
            Dim entity As CLS_BookInfo = objBook.GetBook(DB_INTERNAL_BOOK_NAME)
            If entity IsNot Nothing Then
                If entity.Id > 0 Then
                    Dim _BL As New CLS_HELP
                    Dim _Ent As New CLS_TabEstInfo
                    _Ent.Description = DB_INTERNAL_BOOK_NAME_SENDER
                    Dim _Col = _BL.FindBy(_Ent)

                    ' When FindBy yields matches, the first one is used and any further matches
                    ' are ignored.
                    If _Col IsNot Nothing Then
                        If _Col.Count > 0 Then
                            Return _Col.Item(0).Id
                        End If
                    End If

                    _Ent.Field1 = DB_COLUMN_CODE
                    _Ent.Field2 = DB_COLUMN_DESCRIPTION
                    _Ent.Field3 = DB_COLUMN_VALIDITY

                    ' The code joins the sender prefix with the book's Id; for example, a book
                    ' with Id 7 gets the prefix followed by "7".
                    _Ent.Code = String.Concat(DB_PREFIX_SENDER_CODE, entity.Id.ToString())
                    _Ent.Header1 = DB_INTERNAL_BOOK_NAME_SENDER
                    _Ent.Header2 = DB_COLUMN_DESCRIPTION
                    _Ent.Header3 = DB_COLUMN_LAND
                    _Ent.TableName = entity.HeaderTableName
                    ' The result of CLS_HELP.Save for the new entry is what callers receive as the
                    ' sender help code.
                    Return _BL.Save(_Ent)
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
End Namespace
