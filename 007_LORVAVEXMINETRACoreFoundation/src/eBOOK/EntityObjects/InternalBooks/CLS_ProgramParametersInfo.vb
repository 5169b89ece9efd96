Imports System.ComponentModel

Namespace eBook.EntityObjects.InternalBooks
	''' <summary>
	''' One parameter that a stored procedure asks for. ProcedureId is the column that ties it to
	''' its procedure row. Every text property starts as Nothing.
	''' </summary>
	Public Class CLS_ProgramParametersInfo

		''' <summary>
		''' Read_Only maps to the column "ReadOnly". The underscore is there because ReadOnly is a
		''' Visual Basic keyword, and the property would otherwise need brackets.
		''' </summary>
		Public Class DataBaseFieldNames
			''' <summary>
			''' Nombre de la columna Id en la Base de Datos
			''' </summary>
			Public Const Id As String = "NUM_DOC" 'SPTGQ_PROGRAM_PARAMETERS
			''' <summary>
			''' Nombre de la columna Name en la Base de Datos
			''' </summary>
			Public Const Name As String = "Name" 'SPTGQ_PROGRAM_PARAMETERS
			''' <summary>
			''' Nombre de la columna Description en la Base de Datos
			''' </summary>
			Public Const Description As String = "Description" 'SPTGQ_PROGRAM_PARAMETERS
			''' <summary>
			''' Nombre de la columna FieldType en la Base de Datos
			''' </summary>
			Public Const FieldType As String = "FieldType" 'SPTGQ_PROGRAM_PARAMETERS
			''' <summary>
			''' Nombre de la columna Comparator en la Base de Datos
			''' </summary>
			Public Const Comparator As String = "Comparator" 'SPTGQ_PROGRAM_PARAMETERS
			''' <summary>
			''' Nombre de la columna DefaultValue en la Base de Datos
			''' </summary>
			Public Const DefaultValue As String = "DefaultValue" 'SPTGQ_PROGRAM_PARAMETERS
			''' <summary>
			''' Nombre de la columna ProcedureId en la Base de Datos
			''' </summary>
			Public Const ProcedureId As String = "ProcedureId" 'SPTGQ_PROGRAM_PARAMETERS
			''' <summary>
			''' Nombre de la columna Type en la Base de Datos
			''' </summary>
			Public Const Type As String = "Type" 'SPTGQ_PROGRAM_PARAMETERS
			''' <summary>
			''' Nombre de la columna EnvironmentVariable en la Base de Datos
			''' </summary>
			Public Const EnvironmentVariable As String = "EnvironmentVariable" 'SPTGQ_PROGRAM_PARAMETERS
			''' <summary>
			''' Nombre de la columna IdHelp en la Base de Datos
			''' </summary>
			Public Const IdHelp As String = "IdHelp" 'SPTGQ_PROGRAM_PARAMETERS
			''' <summary>
			''' Nombre de la columna Mandatory en la Base de Datos
			''' </summary>
			Public Const Mandatory As String = "Mandatory" 'SPTGQ_PROGRAM_PARAMETERS
			''' <summary>
			''' Nombre de la columna Read_Only en la Base de Datos
			''' </summary>
			Public Const Read_Only As String = "ReadOnly" 'SPTGQ_PROGRAM_PARAMETERS
			''' <summary>
			''' Nombre de la columna FatherField en la Base de Datos
			''' </summary>
			Public Const FatherField As String = "FatherField" 'SPTGQ_PROGRAM_PARAMETERS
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

		Private _ProcedureId As Integer
		Public Property ProcedureId() As Integer
			Get
				Return _ProcedureId
			End Get
			Set(ByVal Value As Integer)
				_ProcedureId = Value
			End Set
		End Property

		Private _Type As String
		Public Property Type() As String
			Get
				Return _Type
			End Get
			Set(ByVal Value As String)
				_Type = Value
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

		Private _FieldType As String
		Public Property FieldType() As String
			Get
				Return _FieldType
			End Get
			Set(ByVal Value As String)
				_FieldType = Value
			End Set
		End Property

		Private _Comparator As String
		Public Property Comparator() As String
			Get
				Return _Comparator
			End Get
			Set(ByVal Value As String)
				_Comparator = Value
			End Set
		End Property

		''' <summary>
		''' DefaultValue stays text whatever FieldType says; turning it into a typed value is up to
		''' the caller. Nothing and an empty string remain different values.
		''' </summary>
		Private _DefaultValue As String
		Public Property DefaultValue() As String
			Get
				Return _DefaultValue
			End Get
			Set(ByVal Value As String)
				_DefaultValue = Value
			End Set
		End Property

		''' <summary>
		''' EnvironmentVariable and IdHelp are integers, so an unset value reads as 0 rather than as
		''' missing.
		''' </summary>
		Private _EnvironmentVariable As Integer
		Public Property EnvironmentVariable() As Integer
			Get
				Return _EnvironmentVariable
			End Get
			Set(ByVal Value As Integer)
				_EnvironmentVariable = Value
			End Set
		End Property

		Private _IdHelp As Integer
		Public Property IdHelp() As Integer
			Get
				Return _IdHelp
			End Get
			Set(ByVal Value As Integer)
				_IdHelp = Value
			End Set
		End Property

		''' <summary>
		''' Mandatory and Read_Only default to False and are independent of each other, so both can
		''' be True at once.
		''' </summary>
		Private _Mandatory As Boolean
		Public Property Mandatory() As Boolean
			Get
				Return _Mandatory
			End Get
			Set(ByVal Value As Boolean)
				_Mandatory = Value
			End Set
		End Property

		Private _Read_Only As Boolean
		Public Property Read_Only() As Boolean
			Get
				Return _Read_Only
			End Get
			Set(ByVal Value As Boolean)
				_Read_Only = Value
			End Set
		End Property

        ''' <summary>
        ''' FatherField is text while Id and ProcedureId are integers, so any match against it
        ''' compares strings.
        ''' </summary>
        Private _FatherField As String
        Public Property FatherField() As String
            Get
                Return _FatherField
            End Get
            Set(ByVal Value As String)
                _FatherField = Value
            End Set
        End Property

    End Class

End Namespace
