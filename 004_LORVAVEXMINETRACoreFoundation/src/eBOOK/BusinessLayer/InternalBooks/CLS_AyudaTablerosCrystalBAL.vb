Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' The help texts of the columns of the Crystal dashboards' operation table (book
''' AyudaTablerosCrystal): one description per column of eBook.DataLayer.CLS_DashBoardOperationConfig.
''' </summary>
Public Class CLS_AyudaTablerosCrystalBAL
    Inherits CLS_InternalBook

    Public Const m_BookName As String = "AyudaTablerosCrystal"
    ''' <summary>
    ''' GetTemplateFieldStruct and InsertaRegistrosDefault both use this array, so renaming an entry
    ''' renames the template field and the seeded column together.
    ''' </summary>
    Private Shared ReadOnly Columns As String() = {"Campo", "Descripcion"}

    Public Overrides ReadOnly Property BookName As String
        Get
            Return m_BookName
        End Get
    End Property

    Public Overrides ReadOnly Property BookDescription As String
        Get
            Return "Ayuda de los campos de los tableros Crystal"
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
        ' Campo is capped at 50 characters and holds dashboard column names such as CampoCrystal1.
        ' Descripcion allows 200 characters for the help text.
        Return HeaderFields({Columns(0), "Campo del tablero", TemplateFieldType.VarChar, 50}, {Columns(1), "Descripción", TemplateFieldType.VarChar, 200})
    End Function

    Public Overrides Sub InsertaRegistrosDefault()
        ' There are sixteen pairs, one per dashboard column, each matched to Columns by position
        ' (field name, then description). A new dashboard column gets its help text only when a
        ' pair is added here.
        AddMissingRows(m_BookName, ConnectionString, Columns,
                       {"Encabezado", "Encabezado del renglón"}, {"CNivelD", "Nivel de detalle"}, {"Departamento", "Departamento"},
                       {"Oper1", "Primera operación"}, {"Oper2", "Segunda operación"}, {"Oper3", "Tercera operación"},
                       {"Print_Row", "Imprimir el renglón"}, {"C100", "Cuenta al 100%"}, {"D100", "Descripción del 100%"},
                       {"nVar", "Número de variable"}, {"Renglon", "Renglón"}, {"Anexo", "Anexo"},
                       {"CampoCrystal1", "Primer campo del reporte"}, {"CampoCrystal2", "Segundo campo del reporte"}, {"CampoCrystal3", "Tercer campo del reporte"},
                       {"CuentaContable", "Cuenta contable"})
    End Sub
End Class
End Namespace
