' Holds one template filter's settings as a business object and converts it to and from the
' DataLayer class of the same name. The constructor that takes a DataLayer object copies its
' fourteen values into this object through SetFilterDetail. The shared GetFilters_Detail copies an
' array of these objects back into a new DataLayer array. Both copies list the same fourteen
' members, so a new property must be added to both to survive the round trip. Most properties
' carry component-model attributes that make a property grid show them read-only, in the Data
' category, under Spanish display names.
Imports System.ComponentModel
Imports LORVAVEX.MINETRA.CoreFoundation.Common
Imports LORVAVEX.MINETRA.CoreFoundation.Common.EntityObjects

Namespace eBook.BusinessLayer
	Public Class CLS_TemplateFilters_Detail
		''' <summary>
		''' Leaves every value at its default: empty strings, False, zero, and the enum's zero
		''' member for EnvironmentVariable.
		''' </summary>
		Sub New() : End Sub
		''' <summary>
		''' Passing Nothing gives the same defaults as the parameterless constructor, because
		''' SetFilterDetail returns before copying anything.
		''' </summary>
		Sub New(ByVal Filter As DataLayer.CLS_TemplateFilters_Detail)
			SetFilterDetail(Filter)
		End Sub

		''' <summary>
		''' ReadOnly(True) only affects designers and property grids; code can still assign through
		''' the setter, which SetFilterDetail and callers rely on.
		''' </summary>
		<DesignOnly(False), [ReadOnly](True), Bindable(True), Browsable(True)> _
		<Description("Nombre del campo de la base de datos que se utilizará para filtrar la información."), DisplayName("NombreCampo")> _
		<Category("Data")> _
		Public Property FieldName() As String
			Get
				Return _Fld
			End Get
			Set(ByVal value As String)
				_Fld = value
			End Set
		End Property
		''' <summary>
		''' The string fields start as String.Empty, so their getters return an empty string rather
		''' than Nothing until a caller assigns Nothing.
		''' </summary>
		Private _Fld As String = String.Empty

		<DesignOnly(False), [ReadOnly](True), Bindable(True), Browsable(True)> _
		<Description("Nombre de la variable que se utilizará para identificar este filtro."), DisplayName("NombreVariable")> _
		<Category("Data")> _
		Public Property VariableName() As String
			Get
				Return _Name
			End Get
			Set(ByVal value As String)
				_Name = value
			End Set
		End Property
		Private _Name As String = String.Empty

		<DesignOnly(False), [ReadOnly](True), Bindable(True), Browsable(True)> _
		<Description("Operador booleano tipo and/or que se utilizará para concatenar este filtro con los demás."), DisplayName("Concatenador")> _
		<Category("Data")> _
		Public Property Concatena() As String
			Get
				Return _Concatena
			End Get
			Set(ByVal value As String)
				_Concatena = value
			End Set
		End Property
		Private _Concatena As String = String.Empty

		<DesignOnly(False), [ReadOnly](True), Bindable(True), Browsable(True)> _
		<Description("Operador que se utiliza para comparar el campo con su valor."), DisplayName("Operador")> _
		<Category("Data")> _
		Public Property [Operator]() As String
			Get
				Return _Opr
			End Get
			Set(ByVal value As String)
				_Opr = value
			End Set
		End Property
		Private _Opr As String = String.Empty

		<DesignOnly(False), [ReadOnly](True), Bindable(True), Browsable(True)> _
		<Description("Obtiene o establece la descripción del filtro"), DisplayName("Descripcion")> _
		<Category("Data")> _
		Public Property [FieldDescription]() As String
			Get
				Return _Description
			End Get
			Set(ByVal value As String)
				_Description = value
			End Set
		End Property
		Private _Description As String = String.Empty

		<DesignOnly(False), [ReadOnly](True), Bindable(True), Browsable(True)> _
		<Description("Valor default con el caul se comparará."), DisplayName("ValorDefault")> _
		<Category("Data")> _
		Public Property DefValue() As String
			Get
				Return _Value
			End Get
			Set(ByVal value As String)
				_Value = value
			End Set
		End Property
		Private _Value As String = String.Empty

		<DesignOnly(False), [ReadOnly](True), Bindable(True), Browsable(True)> _
		<Description("Valor booleano que indica si el valor con el cual se comparará debe preguntarse al usuario."), DisplayName("Preguntar")> _
		<Category("Data")> _
		Public Property Ask() As Boolean
			Get
				Return _Ask
			End Get
			Set(ByVal value As Boolean)
				_Ask = value
			End Set
		End Property
		Private _Ask As Boolean = False

		<DesignOnly(False), [ReadOnly](True), Bindable(True), Browsable(True)> _
		<Description("Tipo de campo de minetra que corresponde al campo con el cual se hace el filtrado de la información."), DisplayName("Tipo")> _
		<Category("Data")> _
		Public Property [FieldBookType]() As String
			Get
				Return _FType
			End Get
			Set(ByVal value As String)
				_FType = value
			End Set
		End Property
		Private _FType As String = String.Empty

		<DesignOnly(False), [ReadOnly](True), Bindable(True), Browsable(True)> _
		<Description("Sección a la cual pertenece el campo con el cual se realiza el filtrado de la información."), DisplayName("Seccion")> _
		<Category("Data")> _
		Public Property [SectionType]() As String
			Get
				Return _STYpe
			End Get
			Set(ByVal value As String)
				_STYpe = value
			End Set
		End Property
		Private _STYpe As String = String.Empty


		Private Sub SetFilterDetail(ByVal _Filter As DataLayer.CLS_TemplateFilters_Detail)
			Try
				' With a Nothing source, the current values are kept.
				If _Filter Is Nothing Then Return
				' Each assignment goes through the public setter; the setters only store the
				' value, so the order of these lines has no effect.
				With _Filter
					Ask = .Ask
					Concatena = .Concatena
					DefValue = .DefValue
					FieldBookType = .FieldBookType
					FieldDescription = .FieldDescription
					FieldName = .FieldName
					Id = .Id
					[Operator] = .[Operator]
					SectionType = .SectionType
					VariableName = .VariableName
					EnvironmentVariable = .EnvironmentVariable
					Obligatorio = .Obligatorio
					SoloLectura = .SoloLectura
					FieldHelpId = .FieldHelpId
				End With
			Catch ex As Exception
				' Any failure is rethrown as a plain Exception whose message embeds the original
				' message, after writing it to the console.
				Dim ErrMessage As String = String.Format("No fue posible procesar el objeto filtro debido al siguiente error: {0}", ex.Message)
				Console.WriteLine(ErrMessage)
				Throw New Exception(ErrMessage)
			End Try
		End Sub

		''' <summary>
		''' Id, Obligatorio and SoloLectura carry no component-model attributes, so a property grid
		''' shows them with its defaults: editable and outside the Data category.
		''' </summary>
		Public Property Id() As Integer
			Get
				Return _Id
			End Get
			Set(ByVal value As Integer)
				_Id = value
			End Set
		End Property
		Private _Id As Integer

		Public Property [Obligatorio]() As Boolean
			Get
				Return _Obligatorio
			End Get
			Set(ByVal value As Boolean)
				_Obligatorio = value
			End Set
		End Property
		Private _Obligatorio As Boolean = False


		Public Property [SoloLectura]() As Boolean
			Get
				Return _SoloLectura
			End Get
			Set(ByVal value As Boolean)
				_SoloLectura = value
			End Set
		End Property
		Private _SoloLectura As Boolean = False

		<DesignOnly(False), [ReadOnly](True), Bindable(True), Browsable(True)> _
		<Description("Obtiene o establece la variable de entorno que se utilizará como el valor para comparar el filtro."), DisplayName("VariableEntorno")> _
		<Category("Data")> _
		Public Property [EnvironmentVariable]() As CLS_EnvironmentVariables.eVariable
			Get
				Return _EnvVariable
			End Get
			Set(ByVal value As CLS_EnvironmentVariables.eVariable)
				_EnvVariable = value
			End Set
		End Property
		''' <summary>
		''' With no explicit initializer, this holds the enum's zero member until a value is copied
		''' or assigned.
		''' </summary>
		Private _EnvVariable As CLS_EnvironmentVariables.eVariable

		<DesignOnly(False), [ReadOnly](True), Bindable(True), Browsable(True)> _
		<Description("Obtiene o establece el id de la ayuda que se utilizará en este filtro."), DisplayName("Id Ayuda")> _
		<Category("Data")> _
		Public Property [FieldHelpId]() As Integer
			Get
				Return _HelpId
			End Get
			Set(ByVal value As Integer)
				_HelpId = value
			End Set
		End Property
		Private _HelpId As Integer

		''' <summary>
		''' Builds the DataLayer counterpart of each non-Nothing element, with a fresh DataLayer
		''' object per element, so changing the result does not touch the business objects'
		''' properties.
		''' </summary>
		Friend Shared Function GetFilters_Detail(ByVal Filters_Detail As CLS_TemplateFilters_Detail()) As DataLayer.CLS_TemplateFilters_Detail()
			Dim _lsRes As DataLayer.CLS_TemplateFilters_Detail() = Nothing
			Try
				' A Nothing input returns Nothing, while an empty input returns an empty array.
				If Filters_Detail IsNot Nothing Then
					_lsRes = New DataLayer.CLS_TemplateFilters_Detail() {}
					For Each fil As CLS_TemplateFilters_Detail In Filters_Detail
						' Nothing elements are skipped, so the result can be shorter than the
						' input.
						If fil Is Nothing Then Continue For
						' Setting the upper bound to the current length grows the array by one
						' slot. For input {a, Nothing, b}, a grows it to length 1 and fills index
						' 0, Nothing is skipped, and b grows it to length 2 and fills index 1.
						ReDim Preserve _lsRes(_lsRes.Length)
						_lsRes(_lsRes.Length - 1) = New DataLayer.CLS_TemplateFilters_Detail
						With _lsRes(_lsRes.Length - 1)
							.Ask = fil.Ask
							.Concatena = fil.Concatena
							.DefValue = fil.DefValue
							.FieldBookType = fil.FieldBookType
							.FieldDescription = fil.FieldDescription
							.FieldName = fil.FieldName
							.Id = fil.Id
							.Operator = fil.Operator
							.SectionType = fil.SectionType
							.VariableName = fil.VariableName
							.EnvironmentVariable = fil.EnvironmentVariable
							.Obligatorio = fil.Obligatorio
							.SoloLectura = fil.SoloLectura
							.FieldHelpId = fil.FieldHelpId
						End With
					Next
				End If
			Catch ex As Exception
				Dim ErrMessage As String = String.Format("No fue posible obtener el detalle del filtro debido al siguiente error: {0}", ex.Message)
				Console.WriteLine(ErrMessage)
				Throw New Exception(ErrMessage)
			Finally
				' On success this returns the built array; after a failure the exception thrown in
				' the Catch propagates to the caller instead of this value.
				GetFilters_Detail = _lsRes
			End Try
		End Function
	End Class

End Namespace
