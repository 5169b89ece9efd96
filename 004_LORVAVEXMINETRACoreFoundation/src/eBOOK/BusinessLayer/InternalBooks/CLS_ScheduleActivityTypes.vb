' Manages the catalog of schedule activity types as an internal book. A data-access object held in
' m_DAL does all storage, and this class adds validation, first-run seeding and the book's field
' layout. ConnectionString passes straight through to that object, so it should be set before any
' read or write. CreateInitialCatalog fills a default set of names only when the help table comes
' back empty. Save sends new and existing records to insert or update after ConfigurationIsValid
' has passed. The IInternalBook members report the book's name, description, version and
' single-field template.
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace eBook.BusinessLayer.InternalBooks
Public Class CLS_ScheduleActivityTypes
    Inherits CLS_InternalBook
    Implements IInternalBook

    ''' <summary>
    ''' Every read and write in this class goes through this one data-access instance, which is
    ''' created together with the object.
    ''' </summary>
    Private m_DAL As New CLS_ScheduleActivityTypeDAL
    ''' <summary>
    ''' Intercambioable
    ''' </summary>
    ''' <remarks></remarks>
    Public Const m_FixedTableName As Boolean = True

    ''' <summary>
    ''' The value is kept on the data-access object rather than here, so the getter returns whatever
    ''' that object currently holds.
    ''' </summary>
    Public Property ConnectionString() As String
        Get
            Return m_DAL.ConnectionString
        End Get
        Set(ByVal value As String)
            m_DAL.ConnectionString = Value
        End Set
    End Property

    ''' <summary>
    ''' Seeding runs only when the help table is Nothing or has no rows, so once any activity type
    ''' exists nothing is added. Each candidate name is looked up with FindBy first and inserted
    ''' only when no match comes back, so calling this again does not duplicate a name. Inserts go
    ''' directly to the data-access object, so ConfigurationIsValid is not applied to seeded
    ''' records.
    ''' </summary>
    Public Function CreateInitialCatalog() As Integer
        Try
            Dim dtHelp As DataTable = m_DAL.GetSimpleHelpTable()
            If dtHelp Is Nothing OrElse dtHelp.Rows.Count = 0 Then
                Dim item As New CLS_ScheduleActivityTypeInfo
                Dim lst As List(Of CLS_ScheduleActivityTypeInfo)
                With item
                    .Name = "Predeterminado"
                    lst = m_DAL.FindBy(item)
                    If lst Is Nothing OrElse lst.Count = 0 Then
                        m_DAL.Insert(item)
                    End If

                End With
                ' Each name gets a fresh info object, so fields left on the previous item stay out
                ' of the next lookup and insert.
                item = New CLS_ScheduleActivityTypeInfo
                With item
                    .Name = "Reuniones"
                    lst = m_DAL.FindBy(item)
                    If lst Is Nothing OrElse lst.Count = 0 Then
                        m_DAL.Insert(item)
                    End If

                End With
                item = New CLS_ScheduleActivityTypeInfo
                With item
                    .Name = "Entrevistas"
                    lst = m_DAL.FindBy(item)
                    If lst Is Nothing OrElse lst.Count = 0 Then
                        m_DAL.Insert(item)
                    End If
                End With
                item = New CLS_ScheduleActivityTypeInfo
                With item
                    .Name = "Visitas"
                    lst = m_DAL.FindBy(item)
                    If lst Is Nothing OrElse lst.Count = 0 Then
                        m_DAL.Insert(item)
                    End If
                End With
                item = New CLS_ScheduleActivityTypeInfo
                With item
                    .Name = ""
                    lst = m_DAL.FindBy(item)
                    If lst Is Nothing OrElse lst.Count = 0 Then
                        m_DAL.Insert(item)
                    End If
                End With
            End If
        Catch ex As Exception
            ' The error is written to the console and then rethrown, so the caller still sees the
            ' failure.
            Console.WriteLine("Ocurrió un error al generar los valores iniciales del libro de ""Tipos de Actividades de la Agenda"" " & ex.Message)
            Throw ex
        End Try
    End Function

    Public Function GetSimpleHelpTable() As DataTable
        Return m_DAL.GetSimpleHelpTable()
    End Function


    Public Function GetActivityType(ByVal Id As Integer) As CLS_ScheduleActivityTypeInfo
        Return m_DAL.GetActivityType(Id)
    End Function

    Public Function FindBy(ByVal ActivityTypeInfo As CLS_ScheduleActivityTypeInfo) As List(Of CLS_ScheduleActivityTypeInfo)
        Return m_DAL.FindBy(ActivityTypeInfo)
    End Function

    ''' <summary>
    ''' An Id of 0 marks a new record: it is inserted and the data layer's result is returned. Any
    ''' other Id is updated, and that same Id is returned whatever Update reports.
    ''' ConfigurationIsValid either returns True or throws, so an invalid object surfaces as an
    ''' exception rather than as a return value.
    ''' </summary>
    Public Function Save(ByVal ActivityTypeInfo As CLS_ScheduleActivityTypeInfo) As Integer
        If ConfigurationIsValid(ActivityTypeInfo) Then
            If ActivityTypeInfo.Id = 0 Then
                Return m_DAL.Insert(ActivityTypeInfo)
            Else
                m_DAL.Update(ActivityTypeInfo)
                Return ActivityTypeInfo.Id
            End If
        End If
    End Function

    ''' <summary>
    ''' Throws for a missing object and for a Name that is Nothing or empty, and otherwise returns
    ''' True; it never returns False.
    ''' </summary>
    Public Function ConfigurationIsValid(ByVal ActivityTypeInfo As CLS_ScheduleActivityTypeInfo) As Boolean
        If ActivityTypeInfo Is Nothing Then
            Throw New Exception("El objeto ""CLS_ScheduleActivityTypeInfo"" no existe")
        End If
        If String.IsNullOrEmpty(ActivityTypeInfo.Name) Then
            Throw New Exception("No ha capturado un ""Nombre"" para el tipo de actividad")
        End If
        Return True
    End Function

    ''' <summary>
    ''' This is the same literal that CLS_ProjectVariableBAL reports.
    ''' </summary>
    Public ReadOnly Property Version() As String Implements IInternalBook.Version
        Get
            Return "5.2.3.1"
        End Get
    End Property
    ''' <summary>
    ''' La tabla de éste libro es fija
    ''' </summary>
    ''' <returns>True</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FixedHeaderTable() As Boolean Implements IInternalBook.FixedHeaderTable
        Get
            Return m_FixedTableName
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the inherited member of the same name, so a call made through a base-class
    ''' variable does not reach this version; IInternalBook callers do reach it through the
    ''' Implements mapping.
    ''' </summary>
    Public Shadows Function GetTemplateFieldStruct() As CLS_Template_Field_Collection Implements CoreFoundation.eBook.BusinessLayer.IInternalBook.GetTemplateFieldStruct
        Dim LibItem As CLS_Template_Fields = Nothing
        Dim ItemCollection As CLS_Template_Field_Collection = Nothing
        Try
            ItemCollection = New CLS_Template_Field_Collection
            LibItem = New CLS_Template_Fields
            '-------------------------------------------------
            'Descripción del tipo de actividad
            With LibItem
                .Coord_X = 5
                .Coord_Y = 5
                .Description = "Nombre del tipo de actividad"
                .FieldName = "Tipo_Actividad"
                .FieldType = "Memo"
                .isMandatory = True
                .Length = 1000
                .Letter = String.Empty
                .Read_Only = True
                .SectionType = "E"
                .TabIndex = 0
            End With
            ItemCollection.Add(LibItem)

            '-------------------------------------------------
            Return ItemCollection
        Catch ex As Exception
            Console.WriteLine("Ocurrió un error al crear la configuración del libro ""TiposAct_Sistema"" " & ex.Message)
            Throw ex
        End Try
    End Function

#Region " Implementación de IInternalBook "
    ''' <summary>
    ''' Nombre del libro
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Const m_BookName As String = "TiposAct_Sistema"
    ''' <summary>
    ''' Returns the same text as m_BookName without referring to it, so renaming the book means
    ''' changing both.
    ''' </summary>
    Public ReadOnly Property BookName() As String Implements IInternalBook.BookName
        Get
            Return "TiposAct_Sistema"
        End Get
    End Property

    ''' <summary>
    ''' Descripción del libro
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Const m_BookDescription As String = "Tipos de Actividades de la Agenda"
    ''' <summary>
    ''' Repeats the text of m_BookDescription rather than using the constant, so the two must be
    ''' kept in step.
    ''' </summary>
    Public ReadOnly Property BookDescription() As String Implements IInternalBook.BookDescription
        Get
            Return "Tipos de Actividades de la Agenda"
        End Get
    End Property

#End Region
End Class
End Namespace
