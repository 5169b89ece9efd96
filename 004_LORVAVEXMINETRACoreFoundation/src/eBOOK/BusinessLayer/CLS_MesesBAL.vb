Namespace eBook.BusinessLayer
''' <summary>
''' The months book: one row per month (number and name) and the two helps that list them, by
''' number and by name.
''' </summary>
Public Class CLS_MesesBAL
    Inherits CLS_InternalBook

    ''' <summary>
    ''' Book name that opens the months dataset in InsertaRegistrosDefault and that SaveHelp turns
    ''' into the header table name both helps list.
    ''' </summary>
    Public Const m_BookName As String = "Meses"
    Public Const COLUMN_MONTH As String = "Mes"
    Public Const COLUMN_NAME As String = "Nombre"
    Public Const HELP_CODE As String = "MESES"
    ''' <summary>
    ''' SaveHelp looks a help up by its code, so each of these two codes stands for one help
    ''' definition; calling a CreateOrUpdate method again rewrites that definition instead of adding
    ''' a second one.
    ''' </summary>
    Public Const HELP_CODE_BYNAME As String = "MESES2"

    ''' <summary>
    ''' Zero-based list of names: InsertaRegistrosDefault reads MonthNames(Month - 1), so month 1
    ''' gives "Enero" and month 12 gives "Diciembre".
    ''' </summary>
    Private Shared ReadOnly MonthNames As String() = {"Enero", "Febrero", "Marzo", "Abril", "Mayo", "Junio", "Julio", "Agosto", "Septiembre", "Octubre", "Noviembre", "Diciembre"}

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Meses del año"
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

    ''' <summary>
    ''' Both fields are in the header section ("E"). Mes is the unique, mandatory key that
    ''' InsertaRegistrosDefault matches on. Nombre holds at most 20 characters, which is enough for
    ''' the longest name, "Septiembre".
    ''' </summary>
    Public Overrides Function GetTemplateFieldStruct() As CLS_Template_Field_Collection
        Dim Fields As New CLS_Template_Field_Collection
        Fields.Add(New CLS_Template_Fields With {.FieldName = COLUMN_MONTH, .Description = "Número del mes", .FieldType = TemplateFieldType.Int, .SectionType = "E"c,
                                                .IsMandatory = True, .Unique = True, .TabIndex = 0, .Coord_X = 5, .Coord_Y = 5})
        Fields.Add(New CLS_Template_Fields With {.FieldName = COLUMN_NAME, .Description = "Nombre del mes", .FieldType = TemplateFieldType.VarChar, .Length = 20, .SectionType = "E"c,
                                                .IsMandatory = True, .TabIndex = 4, .Coord_X = 5, .Coord_Y = 26})
        Return Fields
    End Function

    ''' <summary>
    ''' Adds the months that the book lacks (matched by number).
    ''' </summary>
    Public Overrides Sub InsertaRegistrosDefault()
        Dim Data As New CLS_BookDataset(m_BookName, String.Empty, ConnectionString)
        For Month As Integer = 1 To 12
            ' The filter reads "Mes = 3" for March. A month already in the book is skipped, even
            ' when its name has been edited, so repeated runs add only missing months and never
            ' overwrite or duplicate rows.
            If Data.HeaderTable.Select(String.Format("{0} = {1}", COLUMN_MONTH, Month)).Length > 0 Then Continue For
            Dim Row As DataRow = Data.HeaderTable.NewRow
            Row(COLUMN_MONTH) = Month
            Row(COLUMN_NAME) = MonthNames(Month - 1)
            Data.HeaderTable.Rows.Add(Row)
        Next
        ' Runs once after the loop, so every month added in this run is written together. When all
        ' twelve already exist, no rows were added.
        Data.Update()
    End Sub

    ''' <summary>
    ''' Creates or updates the help that lists the months by number.
    ''' </summary>
    Public Function CreateOrUpdateHelperMonths() As Integer
        Return SaveHelp(HELP_CODE, "Meses", COLUMN_MONTH, COLUMN_NAME)
    End Function

    ''' <summary>
    ''' Creates or updates the help that lists the months by name.
    ''' </summary>
    Public Function CreateOrUpdateHelperMonths2() As Integer
        Return SaveHelp(HELP_CODE_BYNAME, "Meses por nombre", COLUMN_NAME, COLUMN_MONTH)
    End Function

    ''' <summary>
    ''' Reuses the first definition found under Code, or makes a new one with that code. The
    ''' description, table, first two fields and their headers are then overwritten on each call,
    ''' with each header equal to its column name. Field3 and Header3 stay as found, or empty for a
    ''' new definition. The result of Help.Save is returned.
    ''' </summary>
    Private Function SaveHelp(ByVal Code As String, ByVal Description As String, ByVal First As String, ByVal Second As String) As Integer
        Dim Help As New CLS_HELP With {.ConnectionString = ConnectionString}
        Dim Found As List(Of CLS_TabEstInfo) = Help.FindBy(New CLS_TabEstInfo With {.Code = Code})
        Dim Entry As CLS_TabEstInfo = If(Found.Count > 0, Found(0), New CLS_TabEstInfo With {.Code = Code})
        With Entry
            .Description = Description
            ' The table name is resolved from the book name at every save, so the help follows the
            ' book's current header table.
            .TableName = New DataLayer.CLS_MAESTRA With {.ConnectionString = ConnectionString}.GetHeaderTableName(m_BookName)
            .Field1 = First
            .Field2 = Second
            .Header1 = First
            .Header2 = Second
        End With
        Return Help.Save(Entry)
    End Function
End Class
End Namespace
