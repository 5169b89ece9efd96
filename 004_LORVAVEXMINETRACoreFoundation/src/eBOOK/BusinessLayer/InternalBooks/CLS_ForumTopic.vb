Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The topics of the forum (book ForoTemas).
''' </summary>
Public Class CLS_ForumTopic
    Inherits CLS_InternalBook

    Public Const m_BookName As String = "ForoTemas"
    Private Shared ReadOnly Columns As String() = {"Tema", "Descripcion"}

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Temas del foro"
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
        Return HeaderFields({Columns(0), "Tema", TemplateFieldType.VarChar, 100}, {Columns(1), "Descripción", TemplateFieldType.Memo, 1000})
    End Function

    ''' <summary>
    ''' Adds the general topic when the forum lacks it; returns how many topics were added.
    ''' </summary>
    Public Function InstallDefaultTopics() As Integer
        Return AddMissingRows(m_BookName, ConnectionString, Columns, {"General", "Temas generales"})
    End Function
End Class
End Namespace
