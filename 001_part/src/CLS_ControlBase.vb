Imports System.Data.SqlClient
Imports LORVAVEX.EVRERA.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer

''' <summary>
''' A field of a book template laid out as a control of the book's window: its place, width and tab
''' index are the control's own; Insert stores it as a header field of template ID_Plantilla
''' (PLANTILLA_CAMPOS).
''' </summary>
Public Class CLS_ControlBase
    Inherits Control

    Public Property ID_Plantilla As Integer
    Public Property Nombre As String = String.Empty
    Public Property Descripcion As String = String.Empty
    Public Property TipoCampo As String = String.Empty
    ''' <summary>
    ''' The field's letter in the template's formulas.
    ''' </summary>
    Public Property Letra As String = String.Empty
    ''' <summary>
    ''' Where the field comes in the order the template's formulas are worked out.
    ''' </summary>
    Public Property OrdenCalculo As Integer

    ''' <summary>
    ''' Stores the field; returns the number of rows written (1).
    ''' </summary>
    Public Function Insert() As Integer
        Dim Values As New List(Of SqlParameter)
        Dim Add = Sub(Column As String, Value As Object)
                      Values.Add(New SqlParameter("@p" & Values.Count, If(Value, DBNull.Value)) With {.SourceColumn = Column})
                  End Sub
        Add(CLS_Template.FieldColumn.TemplateId, ID_Plantilla)
        Add(CLS_Template.FieldColumn.FieldName, Nombre.Trim())
        Add(CLS_Template.FieldColumn.Description, Descripcion)
        Add(CLS_Template.FieldColumn.SectionType, "E")
        Add(CLS_Template.FieldColumn.FieldType, TipoCampo)
        Add(CLS_Template.FieldColumn.TabIndex, TabIndex)
        Add(CLS_Template.FieldColumn.Coord_X, Location.X)
        Add(CLS_Template.FieldColumn.Coord_Y, Location.Y)
        Add(CLS_Template.FieldColumn.Width, Width)
        Add(CLS_Template.FieldColumn.Letter, Letra)
        Add("ORDEN_CALCULO", OrdenCalculo)
        Return SqlHelper.ExecuteNonQuery(String.Format("INSERT INTO {0} ({1}) VALUES ({2})", CLS_Template.FIELDS_TABLE_NAME, String.Join(", ", Values.Select(Function(p) p.SourceColumn)),
                                                       String.Join(", ", Values.Select(Function(p) p.ParameterName))), LORVAVEX.EVRERA.[GLOBAL].CONFIG.SystemConnectionString, Values.ToArray())
    End Function

End Class
