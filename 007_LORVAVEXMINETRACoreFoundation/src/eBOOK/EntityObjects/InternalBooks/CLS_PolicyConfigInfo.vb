Imports System.ComponentModel

Namespace eBook.EntityObjects.InternalBooks
	''' <summary>
	''' One voucher-capture configuration row. The property grid attributes only change how it is
	''' shown; every setter stays public.
	''' </summary>
	Public Class CLS_PolicyConfigInfo

		''' <summary>
		''' These are the column names to read and write this class with. Several differ from the
		''' property names (Id is "Num_doc", Name is "Nombre", ActualFolio is "FolioAct_Grupo"), so
		''' map through these constants rather than by property name.
		''' </summary>
		Public Class FieldName
			''' <summary>
			''' Nombre de la columna del ID en la tabla de la base de datos.
			''' </summary>
			Public Const Id As String = "Num_doc" 'SPTGQ_POLICIES_CONFIG
			''' <summary>
			''' Nombre de la columna Code en la tabla de la base de datos.
			''' </summary>
			Public Const Code As String = "Code" 'SPTGQ_POLICIES_CONFIG
			''' <summary>
			''' Nombre de la columna Name en la tabla de la base de datos.
			''' </summary>
			Public Const Name As String = "Nombre" 'SPTGQ_POLICIES_CONFIG
			''' <summary>
			''' Nombre de la columna Status en la tabla de la base de datos.
			''' </summary>
			Public Const Status As String = "Estatus" 'SPTGQ_POLICIES_CONFIG
			''' <summary>
			''' Nombre de la columna Book en la tabla de la base de datos.
			''' </summary>
			Public Const BookId As String = "Book" 'SPTGQ_POLICIES_CONFIG
			''' <summary>
			''' Nombre de la columna Plantilla en la tabla de la base de datos.
			''' </summary>
			Public Const TemplateId As String = "Plantilla" 'SPTGQ_POLICIES_CONFIG
			''' <summary>
			''' Nombre de la columna Folio
			''' </summary>
			Public Const ActualFolio As String = "FolioAct_Grupo" 'SPTGQ_POLICIES_CONFIG
            ''' <summary>
            ''' Nombre de la columna AccountingSystemId
            ''' </summary>
            Public Const AccountingSystemId As String = "AccountingSystemId" 'SPTGQ_POLICIES_CONFIG
        End Class

        ''' <summary>
        ''' Stored as the integers 0 and 1, so renumbering breaks rows already saved. Casting any
        ''' other integer still yields an eStatus without error, so range checks are up to the
        ''' reader.
        ''' </summary>
        Public Enum eStatus
            Inactivo = 0
            Activo = 1
        End Enum

        Private _Id As Integer
		''' <summary>
		''' ReadOnly(True) only locks the value in a property grid; code can still assign it through
		''' the public setter.
		''' </summary>
		<Description("Indica el id de la configuración."), Category("Datos"), Bindable(True), [ReadOnly](True), Browsable(True), DesignOnly(False)>
		Public Property Id() As Integer
			Get
				Return _Id
			End Get
			Set(value As Integer)
				_Id = value
			End Set
		End Property

		''' <summary>
		''' Code and Name start as String.Empty, so a new instance returns empty text, not Nothing,
		''' until a caller assigns Nothing.
		''' </summary>
		Private _Code As String = String.Empty
		<Description("Indica la clave de la configuración."), Category("Datos"), Bindable(True), [ReadOnly](True), Browsable(True), DesignOnly(False)>
		Public Property Code() As String
			Get
				Return _Code
			End Get
			Set(value As String)
				_Code = value
			End Set
		End Property

		Private _Name As String = String.Empty
		<Description("Indica el id de la configuración."), Category("Datos"), DisplayName("Nombre"), Bindable(True), [ReadOnly](True), Browsable(True), DesignOnly(False)>
		Public Property Name() As String
			Get
				Return _Name
			End Get
			Set(value As String)
				_Name = value
			End Set
		End Property

		Private _Status As eStatus
		<Description("Indica el estatus de la configuración."), Category("Datos"), DisplayName("Estatus"), Bindable(True), [ReadOnly](True), Browsable(True), DesignOnly(False)>
		Public Property Status() As eStatus
			Get
				Return _Status
			End Get
			Set(value As eStatus)
				_Status = value
			End Set
		End Property

		Private _BookId As Integer
		<Description("Indica el id del book que se captura en esta configuración."), Category("Datos"), DisplayName("IdBook"), Bindable(True), [ReadOnly](True), Browsable(True), DesignOnly(False)>
		Public Property BookId() As Integer
			Get
				Return _BookId
			End Get
			Set(value As Integer)
				_BookId = value
			End Set
		End Property

		Private _IdTemplate As Integer
		<Description("Indica el id de la plantilla que usa esta configuración."), Category("Datos"), DisplayName("IdPlantilla"), Bindable(True), [ReadOnly](True), Browsable(True), DesignOnly(False)>
		Public Property TemplateId() As Integer
			Get
				Return _IdTemplate
			End Get
			Set(value As Integer)
				_IdTemplate = value
			End Set
		End Property

		''' <summary>
		''' Held as Long, so the column value needs a 64-bit conversion; narrowing it to Integer
		''' would fail past 2,147,483,647.
		''' </summary>
		Private _ActualFolio As Long
		<Description("Indica el folio actual que lleva la configuracion."), Category("Datos"), DisplayName("SiguienteFolio"), Bindable(True), [ReadOnly](True), Browsable(True), DesignOnly(False)>
		Public Property ActualFolio() As Long
			Get
				Return _ActualFolio
			End Get
			Set(value As Long)
				_ActualFolio = value
			End Set
		End Property

        ''' <summary>
        ''' It carries no component-model attributes, so a property grid lists it under the default
        ''' category, with no description, and lets it be edited.
        ''' </summary>
        Private _AccountingSystemId As Integer
        Public Property AccountingSystemId() As Integer
            Get
                Return _AccountingSystemId
            End Get
            Set(value As Integer)
                _AccountingSystemId = value
            End Set
        End Property

    End Class
End Namespace
