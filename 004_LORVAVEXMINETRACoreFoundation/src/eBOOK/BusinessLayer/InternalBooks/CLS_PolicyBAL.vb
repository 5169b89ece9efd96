' Manages accounting-scheme configurations: a header record plus a list of field settings, stored
' through two data-access objects that must share one connection string. Save checks the
' configuration with ConfigurationIsValid, which requires a group, charge, credit and capture-id
' field. It then writes the header and replaces all of its field rows. Delete negates the header
' Id instead of removing the row. GetNextFolio_Serie_AnioMesProceso builds numbered folios from
' matrícula counters, and the IInternalBook members describe the book and its fixed template
' layout. Most failures are printed to the console and rethrown as a new Exception whose message
' adds a Spanish prefix to the original text.
Imports LORVAVEX.MINETRA.CoreFoundation.eBOOK.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.DataLayer.InternalBooks
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Namespace eBook.BusinessLayer.InternalBooks


    Public Class CLS_PolicyBAL
        Inherits CLS_InternalBook
        Implements IInternalBook

        ''' <summary>
        ''' Handles the scheme header records: lookups, insert, update, help tables and group help
        ''' documents.
        ''' </summary>
        Private dalPolicy As New CLS_PolicyDAL
        ''' <summary>
        ''' Handles the per-field rows of a scheme, which Save clears and inserts again.
        ''' </summary>
        Private dalPolicyFields As New CLS_PolicyFieldConfigDAL

        ''' <summary>
        ''' Constant exposed through FixedHeaderTable, so every instance reports True.
        ''' </summary>
        Public Const m_FixedTableName As Boolean = True

        ''' <summary>
        ''' Overloads hides any ConnectionString of CLS_InternalBook. The setter copies the value to
        ''' both DALs, so assign it before any data call or the field DAL keeps its old connection.
        ''' The getter reads only dalPolicy's copy.
        ''' </summary>
        Public Overloads Property ConnectionString As String
            Get
                Return dalPolicy.ConnectionString
            End Get
            Set(value As String)
                dalPolicy.ConnectionString = value
                dalPolicyFields.ConnectionString = value
            End Set
        End Property

        Public Function GetAllConfigurations() As List(Of CLS_PolicyConfigInfo)
            Return dalPolicy.GetAllConfigurations()
        End Function
        Public Function GetPolicyInfo(ByVal ConfigId As Integer) As CLS_PolicyConfigInfo
            Return dalPolicy.GetPolicyInfo(ConfigId)
        End Function
        Public Function GetPolicyInfo(ByVal Code As String) As CLS_PolicyConfigInfo
            Return dalPolicy.GetPolicyInfo(Code)
        End Function

        Public Function GetFieldsConfiguration(ByVal ConfigurationId As String) As List(Of CLS_PolicyFieldConfigInfo)
            Return dalPolicyFields.GetFieldsConfiguration(ConfigurationId)
        End Function

        ''' <summary>
        ''' Checks in a fixed order and throws at the first failure, so the caller learns of one
        ''' problem at a time. It never returns False: it either throws or returns True. An empty
        ''' field list fails before any per-type search is run.
        ''' </summary>
        Public Function ConfigurationIsValid(ByVal PolicyConfig As CLS_PolicyConfigInfo, ByVal PolicyFieldConfig As List(Of CLS_PolicyFieldConfigInfo)) As Boolean
            If (PolicyConfig Is Nothing) Then Throw New Exception("Se requiere esquema.")
            If (String.IsNullOrEmpty(PolicyConfig.Code)) Then Throw New Exception("Se requiere identificador.")
            If (PolicyFieldConfig Is Nothing OrElse PolicyFieldConfig.Count <= 0) Then Throw New Exception("Se requiere una configuración para los campos del esquema.")

            ' Each required role only needs one field with the matching flag. Duplicates are not
            ' rejected here, and the Get*Field helpers pick the first one.
            If GetGroupField(PolicyFieldConfig) Is Nothing Then Throw New Exception("Se requiere configurar un campo de Tipo Grupo.")
            If GetChargeField(PolicyFieldConfig) Is Nothing Then Throw New Exception("Se requiere configurar un campo de Tipo Importe para Cargos.")
            If GetCreditField(PolicyFieldConfig) Is Nothing Then Throw New Exception("Se requiere configurar un campo de Tipo Importe para Abonos.")
            If GetIdCapturaField(PolicyFieldConfig) Is Nothing Then Throw New Exception("Se requiere configurar un campo de Tipo Id Captura.")
            Return True
        End Function

        ''' <summary>
        ''' Returns the first field flagged IsGroup in list order, or Nothing when the list is
        ''' Nothing or has no such field. A Nothing element would throw NullReferenceException on
        ''' Field.IsGroup, and the Catch rewraps it with the property name.
        ''' </summary>
        Public Function GetGroupField(ByVal PolicyFieldConfig As List(Of CLS_PolicyFieldConfigInfo)) As CLS_PolicyFieldConfigInfo
            Dim Grupo As CLS_PolicyFieldConfigInfo = Nothing
            Try
                If (PolicyFieldConfig IsNot Nothing) Then
                    For Each Field In PolicyFieldConfig
                        If Field.IsGroup Then
                            Grupo = Field
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                Dim m_Message As String = String.Format("Error al encontrar la propiedad IsGroup : {0}", ex.Message)
                Console.WriteLine(m_Message)
                Throw New Exception(m_Message)
            End Try
            Return Grupo
        End Function
        ''' <summary>
        ''' Same first-match search as GetGroupField, but on IsCharge. The result is the amount
        ''' field for charges, or Nothing.
        ''' </summary>
        Public Function GetChargeField(ByVal PolicyFieldConfig As List(Of CLS_PolicyFieldConfigInfo)) As CLS_PolicyFieldConfigInfo
            Dim Cargos As CLS_PolicyFieldConfigInfo = Nothing
            Try
                If (PolicyFieldConfig IsNot Nothing) Then
                    For Each Field In PolicyFieldConfig
                        If Field.IsCharge Then
                            Cargos = Field
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                Dim m_Message As String = String.Format("Error al encontrar la propiedad IsCharge : {0}", ex.Message)
                Console.WriteLine(m_Message)
                Throw New Exception(m_Message)
            End Try
            Return Cargos
        End Function
        ''' <summary>
        ''' Same first-match search, but on IsCredit. The result is the amount field for credits, or
        ''' Nothing.
        ''' </summary>
        Public Function GetCreditField(ByVal PolicyFieldConfig As List(Of CLS_PolicyFieldConfigInfo)) As CLS_PolicyFieldConfigInfo
            Dim Abonos As CLS_PolicyFieldConfigInfo = Nothing
            Try
                If (PolicyFieldConfig IsNot Nothing) Then
                    For Each Field In PolicyFieldConfig
                        If Field.IsCredit Then
                            Abonos = Field
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                Dim m_Message As String = String.Format("Error al encontrar la propiedad IsCredit : {0}", ex.Message)
                Console.WriteLine(m_Message)
                Throw New Exception(m_Message)
            End Try
            Return Abonos
        End Function
        ''' <summary>
        ''' Same first-match search, but on IsIdCaptura. The result is the capture-id field, or
        ''' Nothing.
        ''' </summary>
        Public Function GetIdCapturaField(ByVal PolicyFieldConfig As List(Of CLS_PolicyFieldConfigInfo)) As CLS_PolicyFieldConfigInfo
            Dim IdCaptura As CLS_PolicyFieldConfigInfo = Nothing
            Try
                If (PolicyFieldConfig IsNot Nothing) Then
                    For Each Field In PolicyFieldConfig
                        If Field.IsIdCaptura Then
                            IdCaptura = Field
                            Exit For
                        End If
                    Next
                End If
            Catch ex As Exception
                Dim m_Message As String = String.Format("Error al encontrar la propiedad IsIdCaptura : {0}", ex.Message)
                Console.WriteLine(m_Message)
                Throw New Exception(m_Message)
            End Try
            Return IdCaptura
        End Function

        Public Function GetSimpleHelpTable() As DataTable Implements IInternalBook.GetSimpleHelpTable
            Return dalPolicy.GetSimpleHelpTable()
        End Function

        ''' <summary>
        ''' Builds a folio as the serie digits followed by a 5-digit zero-padded counter. The
        ''' counter comes from a matrícula keyed by the monthly serie if one exists. Otherwise it
        ''' comes from a per-capture serie, which is created on demand. The returned number always
        ''' starts with the monthly serie, even when the counter came from the per-capture
        ''' matrícula.
        ''' </summary>
        Public Function GetNextFolio_Serie_AnioMesProceso(ByVal AnioProceso As Integer, ByVal MesProceso As Integer, ByVal m_IdCapturaContable As Integer) As Integer
            Dim m_Folio As Integer = 0
            Try
                ' AnioProceso is converted to text implicitly and its third and fourth characters
                ' are taken, e.g. 1234 gives "34".
                Dim m_Anio As String = Mid(AnioProceso, 3, 2)
                ' Takes up to two characters of the month, so 7 gives "7" and 11 gives "11". The
                ' next line pads a one-character month to "07".
                Dim m_Mes As String = Mid(MesProceso, 1, 2)
                'Si el mes tiene un dígito se debe de rellenar con un "0-Cero"
                If Len(m_Mes) = 1 Then m_Mes = "0" & MesProceso.ToString.Trim
                'Serie por mes
                Dim m_Serie As String = m_Anio.ToString.Trim & m_Mes.ToString.Trim
                'Serie por consecutivo (Id Captura Contable)
                Dim m_SerieIdCap As String = String.Format("#{0}|{1}|{2}", m_IdCapturaContable, m_Anio, m_Mes)

                ' Ends up holding the counter value read before UpdateFol is called on the same
                ' serie.
                Dim m_Folio_AIM As Integer = 0
                Dim dal As New CLS_MatriculaBAL
                ' The monthly serie has the form year-digits plus month, e.g. "3407". An existing
                ' matrícula under that exact serie takes priority over the per-capture one.
                Dim bo As CLS_MatriculaInfo = dal.GetMatriculas(m_Serie)
                'Se obtiene Folios por Matricula
                If bo Is Nothing Then
                    'Se crea la matricula
                    bo = dal.GetMatriculas(m_SerieIdCap)
                    ' The per-capture matrícula "#id|YY|MM" is inserted with NextFol 1 only the
                    ' first time that combination is seen. Later calls reuse it.
                    If bo Is Nothing Then
                        bo = New CLS_MatriculaInfo
                        bo.Serie = m_SerieIdCap
                        ' Mid(...,1,1) is the leading "#" and Mid(...,2,10) is the next ten
                        ' characters, so a longer capture id makes the description lose its tail.
                        bo.Descripcion = "Consecutivo de folios " & Mid(m_SerieIdCap, 1, 1) & "|" & Mid(m_SerieIdCap, 2, 10)
                        bo.NextFol = 1
                        dal.Insert(bo)
                    End If
                    ' GetFolio is read before UpdateFol. Swapping the two calls would change which
                    ' counter value this call receives.
                    m_Folio_AIM = dal.GetFolio(m_SerieIdCap)
                    dal.UpdateFol(m_SerieIdCap)
                Else
                    m_Folio_AIM = dal.GetFolio(m_Serie)
                    dal.UpdateFol(m_Serie)
                End If
                Dim m_Fol As String = m_Folio_AIM.ToString.Trim
                ' Example: serie "3407" and counter 42 give "340700042", then 340700042. A counter
                ' above 99999 is not truncated by PadLeft, so the text grows. Once the value
                ' passes Integer range, CInt throws and the Catch below rewraps the error.
                m_Folio = CInt(m_Serie & m_Fol.PadLeft(5, "0"))
                Return m_Folio
            Catch ex As Exception
                Dim m_Message As String = String.Format("Error al generar folios : {0}", ex.Message)
                Console.WriteLine(m_Message)
                Throw New Exception(m_Message)
            End Try
        End Function


        ''' <summary>
        ''' Returns the header Id after saving. Validation failures come out as exceptions, already
        ''' prefixed with the save error text.
        ''' </summary>
        Public Function Save(ByVal PolicyConfigInfo As CLS_PolicyConfigInfo, ByVal Fields As List(Of CLS_PolicyFieldConfigInfo)) As Integer
            Try
                If ConfigurationIsValid(PolicyConfigInfo, Fields) Then
                    ' Id 0 means a new header. Insert's return value becomes the Id, which the
                    ' field rows below depend on.
                    If PolicyConfigInfo.Id = 0 Then
                        PolicyConfigInfo.Id = dalPolicy.Insert(PolicyConfigInfo)
                    Else
                        dalPolicy.Update(PolicyConfigInfo)
                    End If
                    ' All existing field rows for this Id are removed, then every supplied field
                    ' is inserted again with its ConfigurationId set. Fields dropped from the list
                    ' therefore disappear from storage.
                    If Fields IsNot Nothing AndAlso Fields.Count > 0 Then
                        'removemos los que se hayan agregado O borrado del Esquema
                        dalPolicyFields.ClearFields(PolicyConfigInfo.Id)
                        For Each Field In Fields
                            Field.ConfigurationId = PolicyConfigInfo.Id
                            dalPolicyFields.Insert(Field)
                        Next
                    End If
                    Return PolicyConfigInfo.Id
                End If
            Catch ex As Exception
                Dim m_Message As String = String.Format("Error al guardar configuración del Esquema : {0}", ex.Message)
                Console.WriteLine(m_Message)
                Throw New Exception(m_Message)
            End Try
        End Function


        ''' <summary>
        ''' Accepts any non-zero Id. A positive Id is negated and then persisted through Update, so
        ''' the record is kept with a negative Id. An Id that is already negative is saved
        ''' unchanged. It returns True or throws.
        ''' </summary>
        Public Function Delete(ByVal PolicyConfigInfo As CLS_PolicyConfigInfo) As Boolean
            Try
                ' PolicyConfigInfo.Id is an Integer used as a Boolean here, so 0 counts as False.
                ' A new, unsaved object therefore goes to the exception branch.
                If PolicyConfigInfo IsNot Nothing AndAlso PolicyConfigInfo.Id Then
                    If PolicyConfigInfo.Id > 0 Then
                        PolicyConfigInfo.Id *= -1
                    End If
                    dalPolicy.Update(PolicyConfigInfo)
                    Return True
                Else
                    ' Thrown inside the Try, so the Catch below rewraps this message with the
                    ' delete prefix.
                    Throw New Exception("Se requiere un objeto para completar la operación de borrado.")
                End If
            Catch ex As Exception
                Dim m_Message As String = String.Format("Error al borrar configuración del Esquema : {0}", ex.Message)
                Console.WriteLine(m_Message)
                Throw New Exception(m_Message)
            End Try
        End Function

        ''' <summary>
        ''' Passes the header and its field list straight to the DAL. The callers usually get the
        ''' field list from GetFieldsConfiguration.
        ''' </summary>
        Public Function GetGroupHelpDocuments(ByVal PolicyConfigInfo As CLS_PolicyConfigInfo, ByVal PolicyFieldList As List(Of CLS_PolicyFieldConfigInfo)) As DataTable
            Return dalPolicy.GetGroupHelpDocuments(PolicyConfigInfo, PolicyFieldList)
        End Function

        ''' <summary>
        ''' Fixed display name reported to IInternalBook consumers.
        ''' </summary>
        Public ReadOnly Property BookName As String Implements IInternalBook.BookName
            Get
                Return "Esquemas Contables eBook"
            End Get
        End Property

        Public ReadOnly Property BookDescription As String Implements IInternalBook.BookDescription
            Get
                Return "Código del Esquema Contable"
            End Get
        End Property

        ''' <summary>
        ''' Returns a fixed literal, not a value read from the assembly.
        ''' </summary>
        Public ReadOnly Property Version As String Implements IInternalBook.Version
            Get
                Return "2016.2.c"
            End Get
        End Property

        Public ReadOnly Property FixedHeaderTable As Boolean Implements IInternalBook.FixedHeaderTable
            Get
                Return m_FixedTableName
            End Get
        End Property

        ''' <summary>
        ''' Describes the seven fixed header fields, all with SectionType "E" and marked read-only
        ''' and mandatory. They stack in one column at X 5, with Y going up by 20 from 5 to 125.
        ''' </summary>
        Public Function GetTemplateFieldStruct() As CLS_Template_Field_Collection Implements IInternalBook.GetTemplateFieldStruct
            Dim ff As CLS_Template_Field_Collection = Nothing
            Try
                ff = New CLS_Template_Field_Collection
                Dim cf As New CLS_Template_Fields
                'FIJOS
                cf.BaseField = 1
                cf.Coord_X = 5
                cf.Coord_Y = 5
                cf.Description = "Código del Esquema"
                cf.FieldName = "Cod"
                cf.FieldType = "Texto"
                cf.isMandatory = True
                cf.Length = 50
                cf.Letter = String.Empty
                cf.Read_Only = True
                cf.SectionType = "E"
                cf.TabIndex = 0
                cf.Unique = True
                ff.Add(cf)

                cf = New CLS_Template_Fields
                cf.Coord_X = 5
                cf.Coord_Y = 25
                cf.Description = "Descripcion"
                cf.FieldName = "Descripcion"
                cf.FieldType = "Texto_Largo"
                cf.isMandatory = True
                cf.Length = 50
                cf.Letter = String.Empty
                cf.Read_Only = True
                cf.SectionType = "E"
                ' TabIndex goes up in steps of 4 from 0. The last two fields both use 20, so their
                ' relative tab order is not set by these values.
                cf.TabIndex = 4
                ff.Add(cf)

                cf = New CLS_Template_Fields
                cf.Coord_X = 5
                cf.Coord_Y = 45
                cf.Description = "IdCapturaContable"
                cf.FieldName = "IdCapturaContable"
                cf.FieldType = "Entero"
                cf.isMandatory = True
                cf.Length = 50
                ' Letter is empty for the first two fields and holds a column letter for the rest:
                ' A, J, M, O and P.
                cf.Letter = "A"
                cf.Read_Only = True
                cf.SectionType = "E"
                cf.TabIndex = 8
                ff.Add(cf)

                cf = New CLS_Template_Fields
                cf.Coord_X = 5
                cf.Coord_Y = 65
                cf.Description = "Tipo"
                cf.FieldName = "Tipo"
                cf.FieldType = "Entero"
                cf.isMandatory = True
                cf.Length = 50
                cf.Letter = "J"
                cf.Read_Only = True
                cf.SectionType = "E"
                cf.TabIndex = 12
                ff.Add(cf)

                cf = New CLS_Template_Fields
                cf.Coord_X = 5
                cf.Coord_Y = 85
                cf.Description = "Activo_Gasto"
                cf.FieldName = "Activo_Gasto"
                cf.FieldType = "Texto_Largo"
                cf.isMandatory = True
                cf.Length = 50
                cf.Letter = "M"
                cf.Read_Only = True
                cf.SectionType = "E"
                cf.TabIndex = 16
                ff.Add(cf)

                cf = New CLS_Template_Fields
                cf.Coord_X = 5
                cf.Coord_Y = 105
                cf.Description = "Capital"
                cf.FieldName = "Capital"
                cf.FieldType = "Entero"
                cf.isMandatory = True
                cf.Length = 50
                cf.Letter = "O"
                cf.Read_Only = True
                cf.SectionType = "E"
                cf.TabIndex = 20
                ff.Add(cf)

                cf = New CLS_Template_Fields
                cf.Coord_X = 5
                cf.Coord_Y = 125
                cf.Description = "Orden de búsqueda interna"
                ' The FieldName is Folio_Interno_CapCont, while the label shown to users is the
                ' Description "Orden de búsqueda interna".
                cf.FieldName = "Folio_Interno_CapCont"
                cf.FieldType = "Entero"
                cf.isMandatory = True
                cf.Length = 50
                cf.Letter = "P"
                cf.Read_Only = True
                cf.SectionType = "E"
                cf.TabIndex = 20
                ff.Add(cf)

            Catch ex As Exception
                Dim mmm As String = "Structure de campos del Modelo genérico. Error: " & ex.Message
                Console.WriteLine(mmm)
                ' Rethrows the same exception object after logging, unlike the other methods,
                ' which wrap the error in a new Exception with a prefixed message.
                Throw ex
            End Try
            Return ff
        End Function

    End Class

End Namespace
