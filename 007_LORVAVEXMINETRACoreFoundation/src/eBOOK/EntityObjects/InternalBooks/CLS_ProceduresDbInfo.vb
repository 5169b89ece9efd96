Namespace eBook.EntityObjects.InternalBooks
	''' <summary>
	''' A stored procedure that can be run from the suite. No field has an initializer, so unset
	''' text properties are Nothing, not empty.
	''' </summary>
	Public Class CLS_ProceduresDbInfo

		Public Class DataBaseFieldNames
			''' <summary>
			''' Nombre de la columna del ID en la tabla de la base de datos.
			''' </summary>
			Public Const Id As String = "NUM_DOC" 'SPTGQ_PROCEDIMIENTOS
			''' <summary>
			''' Nombre de la columna Code en la tabla de la base de datos.
			''' </summary>
			Public Const Code As String = "Code" 'SPTGQ_PROCEDIMIENTOS
			''' <summary>
			''' Nombre de la columna Name en la tabla de la base de datos.
			''' </summary>
			Public Const Name As String = "Name" 'SPTGQ_PROCEDIMIENTOS
			''' <summary>
			''' Nombre de la columna Description en la tabla de la base de datos.
			''' </summary>
			Public Const Description As String = "Description" 'SPTGQ_PROCEDIMIENTOS
			''' <summary>
			''' Nombre del procedimiento almacenado
			''' </summary>
			Public Const StoredProcedure As String = "StoredProcedure" 'SPTGQ_PROCEDIMIENTOS
			''' <summary>
			''' Campo que indica si el proceso solicita parámetros de captura en el inicio del proceso
			''' </summary>
			Public Const InteractiveMode As String = "InteractiveMode" 'SPTGQ_PROCEDIMIENTOS
			''' <summary>
			''' Nombre de la columna ConfirmationMessage en la tabla de la base de datos.
			''' </summary>
			Public Const ConfirmationMessage As String = "ConfirmationMessage" 'SPTGQ_PROCEDIMIENTOS
		End Class

		Private _Id As Integer
		Public Property Id() As Integer
			Get
				Return _Id
			End Get
			Set(ByVal Value As Integer)
				_Id = Value
			End Set
		End Property

		Private _Code As String
		Public Property Code() As String
			Get
				Return _Code
			End Get
			Set(ByVal Value As String)
				_Code = Value
			End Set
		End Property

		Private _Name As String
		Public Property Name() As String
			Get
				Return _Name
			End Get
			Set(ByVal Value As String)
				_Name = Value
			End Set
		End Property

		Private _Description As String
		Public Property Description() As String
			Get
				Return _Description
			End Get
			Set(ByVal Value As String)
				_Description = Value
			End Set
		End Property

		Private _StoredProcedure As String
		Public Property StoredProcedure() As String
			Get
				Return _StoredProcedure
			End Get
			Set(ByVal Value As String)
				_StoredProcedure = Value
			End Set
		End Property

		''' <summary>
		''' False when unset, which reads as a process that asks for no parameters at start.
		''' </summary>
		Private _InteractiveMode As Boolean
		Public Property InteractiveMode() As Boolean
			Get
				Return _InteractiveMode
			End Get
			Set(ByVal Value As Boolean)
				_InteractiveMode = Value
			End Set
		End Property

		''' <summary>
		''' The property is spelled ConfirmationMenssage while its column constant is
		''' ConfirmationMessage, so any name-based mapping has to pair the two explicitly.
		''' </summary>
		Private _ConfirmationMenssage As String
		Public Property ConfirmationMenssage() As String
			Get
				Return _ConfirmationMenssage
			End Get
			Set(ByVal Value As String)
				_ConfirmationMenssage = Value
			End Set
		End Property

    End Class
End Namespace
