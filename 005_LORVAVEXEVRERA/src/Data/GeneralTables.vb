Namespace Data
''' <summary>
''' Typed tables shared by the parts. ProgressTable carries the progress of a long task (Value
''' out of Maximum, with a Message) to the forms bound to it.
''' </summary>
Public Class GeneralTables
    Inherits DataSet

    Public ReadOnly Property ProgressTable As ProgressTableDataTable

    ''' <summary>
    ''' The constructor creates the single ProgressTable and adds it to Tables, so the property and
    ''' Tables("ProgressTable") are the same object.
    ''' </summary>
    Public Sub New()
        DataSetName = "GeneralTables"
        ProgressTable = New ProgressTableDataTable
        Tables.Add(ProgressTable)
    End Sub

    Public Class ProgressTableDataTable
        Inherits DataTable

        Public Sub New()
            TableName = "ProgressTable"
            ' These defaults give a fresh row Value 0, Maximum 100 and an empty Message, so the
            ' typed getters read real values rather than DBNull until callers set them.
            Columns.Add(New DataColumn("Value", GetType(Integer)) With {.DefaultValue = 0})
            Columns.Add(New DataColumn("Maximum", GetType(Integer)) With {.DefaultValue = 100})
            Columns.Add(New DataColumn("Message", GetType(String)) With {.DefaultValue = String.Empty})
        End Sub

        ''' <summary>
        ''' The cast holds because NewRowFromBuilder builds every row of this table as a
        ''' ProgressTableRow.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As ProgressTableRow
            Get
                Return DirectCast(Rows(index), ProgressTableRow)
            End Get
        End Property

        Public Shadows Function NewRow() As ProgressTableRow
            Return DirectCast(MyBase.NewRow(), ProgressTableRow)
        End Function

        ''' <summary>
        ''' Clone and Copy call CreateInstance, so returning this type keeps their copies typed.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New ProgressTableDataTable
        End Function

        ''' <summary>
        ''' DataTable builds each new row through this hook; without it, the casts in NewRow and
        ''' Item would fail.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New ProgressTableRow(builder)
        End Function

        ''' <summary>
        ''' Reports to DataTable the same row class that NewRowFromBuilder creates.
        ''' </summary>
        Protected Overrides Function GetRowType() As Type
            Return GetType(ProgressTableRow)
        End Function
    End Class

    Public Class ProgressTableRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Value As Integer
            Get
                ' A Value set to DBNull makes CInt throw here; new rows start at the default 0.
                Return CInt(Me("Value"))
            End Get
            Set(value As Integer)
                Me("Value") = value
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return CInt(Me("Maximum"))
            End Get
            Set(value As Integer)
                Me("Maximum") = value
            End Set
        End Property

        Public Property Message As String
            Get
                Return CStr(Me("Message"))
            End Get
            Set(value As String)
                Me("Message") = value
            End Set
        End Property
    End Class

End Class
End Namespace
