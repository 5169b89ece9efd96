Imports LORVAVEX.MINETRA.CoreFoundation.eBook.ConfigureObjectBusiness
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.BusinessLayer

Namespace eBook.BusinessLayer.InternalBooks
''' <summary>
''' Clase de lógica de negocio para el control de las variables del proyecto
''' </summary>
''' <remarks></remarks>
Public Class CLS_ProjectVariableBAL
    Inherits CLS_InternalBook
    Implements IInternalBook

    ''' <summary>
    ''' All data access goes through this instance. ConnectionString below reads and writes this
    ''' instance's setting, so set it before any call that reaches the database.
    ''' </summary>
    Private m_DAL As New CLS_ProjectVariableDAL
    ''' <summary>
    ''' Intercambioable
    ''' </summary>
    ''' <remarks></remarks>
    Public Const m_FixedTableName As Boolean = True

    Public Property ConnectionString() As String
        Get
            Return m_DAL.ConnectionString
        End Get
        Set(ByVal value As String)
            m_DAL.ConnectionString = Value
        End Set
    End Property

    ''' <summary>
    ''' Obtiene la configuración de la variable de proyecto
    ''' </summary>
    ''' <param name="Id">Identificador de la variable</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetProjectVariable(ByVal Id As Integer) As CLS_ProjectVariableInfo
        Return m_DAL.GetProjectVariable(Id)
    End Function
    ''' <summary>
    ''' Obtiene todas las variables de proyecto registradas en el libro
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAllProjectVariables() As List(Of CLS_ProjectVariableInfo)
        Return m_DAL.GetAllProjectVariables()
    End Function

    ''' <summary>
    ''' Método que valida los requisitos para poder almacenar la configuración de una variable de proyecto
    ''' </summary>
    ''' <param name="ProjectVariableInfo">Objeto con los datos del ajuste del libro</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ConfigurationIsValid(ByVal ProjectVariableInfo As CLS_ProjectVariableInfo) As Boolean
        ' This never returns False, because every failed check throws. The checks run in this
        ' order, so only the first missing field is reported. Fields are tested only for Nothing,
        ' so an empty string passes.
        If ProjectVariableInfo Is Nothing Then
            Throw New Exception("El objeto ""CLS_ProjectVariableInfo"" no existe")
        End If
        If ProjectVariableInfo.ProgramName Is Nothing Then
            Throw New Exception("El campo ""Programa"" no contiene ningún valor.")
        End If
        If ProjectVariableInfo.SectionName Is Nothing Then
            Throw New Exception("El campo ""Tipo de gasto"" no contiene ningún valor.")
        End If
        If ProjectVariableInfo.VariableType Is Nothing Then
            Throw New Exception("El campo ""Tipo de dato"" de la variable no contiene ningún valor.")
        End If
        If ProjectVariableInfo.VariableName Is Nothing Then
            Throw New Exception("El campo ""Nombre"" de la variable no contiene ningún valor.")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Almacena los datos de la configuración de la variable de proyecto seleccionado
    ''' </summary>
    ''' <param name="ProjectVariableInfo">Estructura con los datos de la configuración de la variable de proyecto</param>
    ''' <returns>Identificador del objeto</returns>
    ''' <remarks></remarks>
    Public Function Save(ByVal ProjectVariableInfo As CLS_ProjectVariableInfo) As Short
        Try
            If ConfigurationIsValid(ProjectVariableInfo) Then
                ' An Id of 0 marks a new record, and the insert result is passed back as its
                ' identifier.
                If ProjectVariableInfo.Id = 0 Then
                    Return m_DAL.Insert(ProjectVariableInfo)
                Else
                    ' The update counts as successful only when it reports at least one affected
                    ' row. Otherwise -1 is returned, and callers must test for it. CShort throws
                    ' OverflowException for a result outside the Short range.
                    If CShort(m_DAL.Update(ProjectVariableInfo)) > 0 Then
                        Return ProjectVariableInfo.Id
                    End If
                    Return -1
                End If
            End If
            Return -1
        Catch ex As Exception
            ' Any failure, including a validation exception, reaches the caller as a new exception
            ' with the inner message in brackets. The inner exception object is not attached.
            Throw New Exception(String.Format("El ajuste del proyecto no pudo ser almacenado. [{0}]", ex.Message))
        End Try
    End Function

    ''' <summary>
    ''' Borra el contenido de la estructura
    ''' </summary>
    ''' <param name="Id">Identificador del objeto</param>
    ''' <returns>True si fue eliminado correctamente</returns>
    ''' <remarks></remarks>
    Public Function Delete(ByVal Id As Short) As Short
        Return m_DAL.DeleteProjectVariable(Id)
    End Function
    ''' <summary>
    ''' Obtiene la información del registro buscándolo por la estructura
    ''' </summary>
    ''' <param name="ProgramName">Nombre del programa al que aplica la variable de proyecto</param>
    ''' <param name="SectionName">Sección a la que aplica la variable de gasto</param>
    ''' <param name="VariableName">Nombre de la variable a buscar</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetProjectVariable(ByVal ProgramName As String, ByVal SectionName As String, ByVal VariableName As String) As CLS_ProjectVariableInfo
        Return m_DAL.GetProjectVariable(ProgramName, SectionName, VariableName)
    End Function
    ''' <summary>
    ''' Crea las variables de proyecto del mes y año para la actual Sección
    ''' </summary>
    ''' <param name="Code">Código de la cuenta creada</param>
    ''' <returns></returns>
    ''' <remarks>Creado</remarks>
    Public Function CreateNewAccountingProjectVariables(ByVal Code As String) As Integer
        ' Writes two variables under program "SIE_CNG", with the account code as the section.
        ' "Mes" holds the current month (1 to 12) and "Año" holds the current four-digit year,
        ' both from the local clock. Each goes through Save, so its validation applies, and an
        ' exception stops the remaining steps.
        Try
            Dim PV As New CLS_ProjectVariableInfo

            PV.ProgramName = "SIE_CNG"
            PV.SectionName = Code
            PV.VariableName = "Mes"
            With PV
                .NumeroValue = Now.Date.Month
            End With
            Me.Save(PV)
            ' A new instance starts with its own default Id instead of carrying over anything the
            ' first Save changed on PV.
            PV = New CLS_ProjectVariableInfo
            PV.ProgramName = "SIE_CNG"
            PV.SectionName = Code
            PV.VariableName = "Año"
            With PV
                .NumeroValue = Now.Date.Year
            End With
            Me.Save(PV)

            Dim ALBAL As New CLS_AlertasConfigBAL
            ' Single quotes in the code are doubled so that an apostrophe stays inside the SQL
            ' string literal. For example, the code O'B is written as O''B.
            ALBAL.UpdateProcessMonth(String.Format("UPDATE CNGS_01 SET Mes_Pro= '{0}' WHERE Usuario = 'SIE_CNG'", Replace(Code, "'", "''")), "SIE_CNG", Code)

        Catch ex As Exception
            ' Only the message is carried into the new exception, so the original type and stack
            ' trace are not passed on.
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Both internal books in this namespace report the same version string.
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
            ' Always True, taken from the constant m_FixedTableName.
            Return m_FixedTableName
        End Get
    End Property

    ''' <summary>
    ''' Nombre del libro
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BookName() As String Implements IInternalBook.BookName
        Get
            Return "VarProy_Sistema"
        End Get
    End Property
    ''' <summary>
    ''' Descripción del libro
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property BookDescription() As String Implements IInternalBook.BookDescription
        Get
            Return "Variable de proyecto"
        End Get
    End Property

    ''' <summary>
    ''' Creo la configuración del libro
    ''' </summary>
    ''' <returns>Colección con los campos del libro</returns>
    ''' <remarks></remarks>
    Public Function GetTemplateFieldStruct() As CLS_Template_Field_Collection Implements CoreFoundation.eBook.BusinessLayer.IInternalBook.GetTemplateFieldStruct
        ' Builds the entry form with ten fields placed top to bottom at Coord_Y 5, 25, 45 and so
        ' on up to 165, in steps of 20. "Gasto" is the exception: it shares Y 5 with the first
        ' field and sits at X 150. TabIndex runs 0, 2, 4, then rises in steps of 4 up to 32.
        Dim LibItem As CLS_Template_Fields = Nothing
        Dim ItemCollection As CLS_Template_Field_Collection = Nothing
        Try
            ItemCollection = New CLS_Template_Field_Collection
            LibItem = New CLS_Template_Fields
            '-------------------------------------------------
            'Nombre de la función a la que aplica
            With LibItem
                ' Only the first field sets BaseField. The other fields keep whatever
                ' CLS_Template_Fields holds by default.
                .BaseField = 1
                .Coord_X = 5
                .Coord_Y = 5
                .Description = "Nombre de la función a la que aplica"
                .FieldName = "Funcion"
                .FieldType = "Texto"
                .isMandatory = True
                .Letter = String.Empty
                .Read_Only = False
                .SectionType = "E"
                .TabIndex = 0
                .Width = 100
            End With
            ItemCollection.Add(LibItem)
            '-------------------------------------------------
            'Tipo de gasto
            LibItem = New CLS_Template_Fields
            With LibItem
                ' Like "Funcion", this field sets no Length, so both keep the class default.
                ' "Variable" and "Expresion" likewise set no Width.
                .Coord_X = 150
                .Coord_Y = 5
                .Description = "Tipo de gasto"
                .FieldName = "Gasto"
                .FieldType = "Texto"
                .isMandatory = False
                .Letter = String.Empty
                .Read_Only = False
                .SectionType = "E"
                .TabIndex = 2
                .Width = 50
            End With
            ItemCollection.Add(LibItem)
            '-------------------------------------------------
            'Tipo de dato de la variable
            LibItem = New CLS_Template_Fields
            With LibItem
                .Coord_X = 5
                .Coord_Y = 25
                .Description = "Tipo de dato de la variable"
                .FieldName = "Tipo_Variable"
                .FieldType = "Texto"
                .isMandatory = True
                .Length = 100
                .Letter = String.Empty
                .Read_Only = False
                .SectionType = "E"
                .TabIndex = 4
                .Width = 100
            End With
            ItemCollection.Add(LibItem)
            '-------------------------------------------------
            'Nombre de la variable de proyecto
            LibItem = New CLS_Template_Fields
            With LibItem
                .Coord_X = 5
                .Coord_Y = 45
                .Description = "Nombre de la variable de proyecto"
                .FieldName = "Variable"
                .FieldType = "Texto"
                .isMandatory = True
                .Length = 50
                .Letter = String.Empty
                .Read_Only = True
                .SectionType = "E"
                .TabIndex = 8
            End With
            ItemCollection.Add(LibItem)
            '-------------------------------------------------
            'Prefijo o Sufijo del nombre de la variable
            LibItem = New CLS_Template_Fields
            With LibItem
                .Coord_X = 5
                .Coord_Y = 65
                .Description = "Prefijo o Sufijo del nombre de la variable"
                .FieldName = "Afijo_Variable"
                .FieldType = "Texto"
                .isMandatory = False
                .Length = 50
                .Letter = String.Empty
                .Read_Only = False
                .SectionType = "E"
                .TabIndex = 12
                .Width = 112
            End With
            ItemCollection.Add(LibItem)
            '-------------------------------------------------
            'Descripción de la variable de proyecto
            LibItem = New CLS_Template_Fields
            With LibItem
                .Coord_X = 5
                .Coord_Y = 85
                .Description = "Descripción de la variable de proyecto"
                .FieldName = "Descripcion"
                .FieldType = "Texto"
                .isMandatory = False
                .Length = 50
                .Letter = String.Empty
                .Read_Only = False
                .SectionType = "E"
                .TabIndex = 16
                .Width = 112
            End With
            ItemCollection.Add(LibItem)
            '-------------------------------------------------
            'Expresión de la variable de Proyecto
            LibItem = New CLS_Template_Fields
            With LibItem
                .Coord_X = 5
                .Coord_Y = 105
                .Description = "Expresión de la variable de Proyecto"
                .FieldName = "Expresion"
                .FieldType = "Memo"
                .isMandatory = False
                .Length = 1000
                .Letter = String.Empty
                .Read_Only = False
                .SectionType = "E"
                .TabIndex = 20
            End With
            ItemCollection.Add(LibItem)
            '-------------------------------------------------
            'Nombre del valor constante
            LibItem = New CLS_Template_Fields
            With LibItem
                .Coord_X = 5
                .Coord_Y = 125
                .Description = "Valor Constante"
                .FieldName = "ValorString"
                .FieldType = "Texto"
                .isMandatory = False
                .Length = 50
                ' Chr(34) is the double-quote character. This is the only field in the form whose
                ' Letter is not empty.
                .Letter = Chr(34)
                .Read_Only = False
                .SectionType = "E"
                .TabIndex = 24
                .Width = 112
            End With
            ItemCollection.Add(LibItem)
            '-------------------------------------------------
            'Valor Numérico de la variable
            LibItem = New CLS_Template_Fields
            With LibItem
                .Coord_X = 5
                .Coord_Y = 145
                .Description = "Valor Numérico de la variable"
                .FieldName = "Valor_N"
                .FieldType = "Moneda"
                .isMandatory = False
                .Length = 50
                .Letter = String.Empty
                .Read_Only = False
                .SectionType = "E"
                .TabIndex = 28
                .Width = 200
            End With
            ItemCollection.Add(LibItem)
            '-------------------------------------------------
            'Valor Fecha de la variable
            LibItem = New CLS_Template_Fields
            With LibItem
                .Coord_X = 5
                .Coord_Y = 165
                .Description = "Valor Fecha de la variable"
                .FieldName = "Valor_F"
                .FieldType = "Memo"
                .isMandatory = False
                .Length = 255
                .Letter = String.Empty
                .Read_Only = False
                .SectionType = "E"
                .TabIndex = 32
                .Width = 112
            End With
            ItemCollection.Add(LibItem)
            '-------------------------------------------------
            Return ItemCollection
        Catch ex As Exception
            ' The error is written to the console and then thrown again, so the caller still
            ' receives it.
            Console.WriteLine(String.Format("Ocurrió un error al crear la configuración del libro ""VarProy_Sistema"" [{0}]", ex.Message))
            Throw ex
        End Try
    End Function

End Class
End Namespace
