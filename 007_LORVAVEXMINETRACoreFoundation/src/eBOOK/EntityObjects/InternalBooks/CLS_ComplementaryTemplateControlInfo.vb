' Describes one extra control, either a data grid or a label, placed on a template page: its
' position, size, tab order, and the report, book or view it draws data from. Relations pairs
' source fields with target prompts for that control.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_ComplementaryTemplateControlInfo

#Region " Declarations "

    Public Enum eTemplateComplementaryControlTypes
        DataGrid
        Label
    End Enum

    Public Enum eControlSourceTypes
        None
        Report
        Book
        View
    End Enum

#End Region

    Public Property Id As Integer
    Public Property ControlType As eTemplateComplementaryControlTypes
    Public Property Name As String
    Public Property Caption As String
    Public Property CoordX As Short
    Public Property CoordY As Short
    Public Property TemplateId As Integer
    Public Property PageIndex As Short
    ''' <summary>
    ''' A new control gets a Height of 112 and a Width of 100 unless these are set.
    ''' </summary>
    Public Property Height As Short = 112         ' =Nueva
    Public Property Width As Short = 100          '=Nueva
    Public Property SourceType As eControlSourceTypes
    Public Property SourceId As Integer
    Public Property TabIndex As Integer

    Public Property Relations As List(Of CLS_ComplementaryTemplateControlRelationInfo)

End Class
End Namespace
