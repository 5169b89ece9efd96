' Describes a hook that ties a book and one of its views to a moment in a document's lifecycle,
' naming a delegate to run and carrying its input and output parameters as text. The protected
' fields back the matching properties one to one, and FieldName gives their column names. A shared
' method lists the event types as a table for selection lists.
Imports System.Windows.Forms

Namespace eBook.EntityObjects.InternalBooks
Public Class BookSpecialEventInfo
    ''' <summary>
    ''' Because the values run consecutively from 0, each row's auto-numbered Id in
    ''' GetAvailableEventTypesTable equals its enum value; a gap or reordering here would break that
    ''' match.
    ''' </summary>
    Enum eEventType
        Ninguno = 0
        AlCrearDocumentoNuevo = 1
        AlSeleccionarDocumentoExistente = 2
        AlIntentarGuardarDocumento = 3
        DespuesDeGuardarDocumento = 4
    End Enum

#Region "Campos"
    Protected m_Id As Int64
    Protected m_BookId As Int32
    Protected m_ViewId As Int32
    Protected m_EventTypeId As eEventType
    Protected m_xBookDelegateName As String
#End Region

#Region "Propiedades"
    Property OutParameters As String
    Property InParameters As String
    Property Id As Int64
        Get
            Return m_Id
        End Get
        Set(ByVal value As Int64)
            m_Id = value
        End Set
    End Property
    Property BookId As Int32
        Get
            Return m_BookId
        End Get
        Set(ByVal value As Int32)
            m_BookId = value
        End Set
    End Property
    Property ViewId As Int32
        Get
            Return m_ViewId
        End Get
        Set(ByVal value As Int32)
            m_ViewId = value
        End Set
    End Property
    Property EventTypeId As eEventType
        Get
            Return m_EventTypeId
        End Get
        Set(ByVal value As eEventType)
            m_EventTypeId = value
        End Set
    End Property
    Property xBookDelegateName As String
        Get
            Return m_xBookDelegateName
        End Get
        Set(ByVal value As String)
            m_xBookDelegateName = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Builds a new table on each call, with one row per enum member in ascending value order as
    ''' Enum.GetValues returns them; only EventType is set, and the column's auto-increment fills
    ''' Id.
    ''' </summary>
    Public Shared Function GetAvailableEventTypesTable() As DataTable
        Try
            Dim dtReturn = New DataTable("Dominios")
            dtReturn.Columns.Add("Id", GetType(Long))
            ' The auto-increment uses the default seed 0 and step 1, so
            ' AlIntentarGuardarDocumento, the fourth row, gets Id 3, the same as its enum value.
            dtReturn.Columns(0).AutoIncrement = True
            dtReturn.Columns.Add("EventType", GetType(String))
            Dim EventTypesArray As Array = System.Enum.GetValues(GetType(BookSpecialEventInfo.eEventType))
            For Each oDB As eEventType In EventTypesArray
                Dim drNewRow As DataRow = dtReturn.NewRow
                drNewRow("EventType") = oDB.ToString
                dtReturn.Rows.Add(drNewRow)
            Next
            Return dtReturn
        Catch ex As Exception
            Dim sMsgError As String = String.Format("Ocurrio el siguente error al intentar obtener los Tipos de Eventos disponibles: {0}", ex.Message)
            System.Console.WriteLine(sMsgError)
            Throw New Exception(sMsgError)
        End Try
    End Function

    Public Class FieldName
        Public Const BookId As String = "BookId"
        Public Const ViewId As String = "ViewId"
        Public Const EventTypeId As String = "EventTypeId"
        Public Const xBookDelegateName As String = "xBookDelegateName"
        Public Const InParameters As String = "InParameters"
        Public Const OutParameters As String = "OutParameters"
    End Class
End Class
End Namespace
