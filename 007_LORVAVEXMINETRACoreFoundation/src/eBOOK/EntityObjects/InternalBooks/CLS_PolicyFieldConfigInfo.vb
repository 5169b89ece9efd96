Namespace eBook.EntityObjects.InternalBooks
	''' <summary>
	''' One field inside a capture configuration. It has no grid attributes and no logic; it only
	''' carries what the loader reads.
	''' </summary>
	Public Class CLS_PolicyFieldConfigInfo

		''' <summary>
		''' Constant names do not all match the property names. IsGroupField, IsChargeField and
		''' IsCreditField feed IsGroup, IsCharge and IsCredit, and ConfigurationId is read from
		''' "IdCaptura".
		''' </summary>
		Public Class DBFieldName
			''' <summary>
			''' Nombre de la columna del ID en la tabla de la base de datos.
			''' </summary>
			Public Const Id As String = "Num_doc" 'SPTGQ_POLICIES_FIELDSINCONFIG D
			''' <summary>
			''' Nombre de la columna IdCaptura en la tabla de la base de datos.
			''' </summary>
			Public Const ConfigurationId As String = "IdCaptura" 'SPTGQ_POLICIES_FIELDSINCONFIG D
			''' <summary>
			''' Nombre de la columna NombreCampo en la tabla de la base de datos.
			''' </summary>
			Public Const FieldName As String = "NombreCampo" 'SPTGQ_POLICIES_FIELDSINCONFIG D
			''' <summary>
			''' Nombre de la columna TipoCampo en la tabla de la base de datos.
			''' </summary>
			Public Const FieldType As String = "TipoCampo" 'SPTGQ_POLICIES_FIELDSINCONFIG D
			''' <summary>
			''' Nombre de la columna Seccion en la tabla de la base de datos.
			''' </summary>
			Public Const SectionType As String = "Seccion" 'SPTGQ_POLICIES_FIELDSINCONFIG D
			''' <summary>
			''' Nombre de la columna IsGrupo en la tabla de la base de datos.
			''' </summary>
			Public Const IsGroupField As String = "IsGrupo" 'SPTGQ_POLICIES_FIELDSINCONFIG D
			''' <summary>
			''' Nombre de la columna IsCargo en la tabla de la base de datos.
			''' </summary>
			Public Const IsChargeField As String = "IsCargo" 'SPTGQ_POLICIES_FIELDSINCONFIG D
			''' <summary>
			''' Nombre de la columna IsAbono en la tabla de la base de datos.
			''' </summary>
			Public Const IsCreditField As String = "IsAbono" 'SPTGQ_POLICIES_FIELDSINCONFIG D
            ''' <summary>
            ''' Nombre de la columna IsIdCaptura en la tabla de la base de datos.
            ''' </summary>
            Public Const IsIdCaptura As String = "IsIdCaptura" 'SPTGQ_POLICIES_FIELDSINCONFIG D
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

		Private _ConfigurationId As Integer
		Public Property ConfigurationId() As Integer
			Get
				Return _ConfigurationId
			End Get
			Set(ByVal Value As Integer)
				_ConfigurationId = Value
			End Set
		End Property

		''' <summary>
		''' The three text fields start as String.Empty, so reading them before loading gives empty
		''' text, not Nothing.
		''' </summary>
		Private _FieldName As String = String.Empty
		Public Property FieldName() As String
			Get
				Return _FieldName
			End Get
			Set(ByVal Value As String)
				_FieldName = Value
			End Set
		End Property

		Private _FieldType As String = String.Empty
		Public Property FieldType() As String
			Get
				Return _FieldType
			End Get
			Set(ByVal Value As String)
				_FieldType = Value
			End Set
		End Property

		Private _SectionType As String = String.Empty
		Public Property SectionType() As String
			Get
				Return _SectionType
			End Get
			Set(ByVal Value As String)
				_SectionType = Value
			End Set
		End Property

		''' <summary>
		''' The flags default to False. IsCharge and IsCredit are independent here, so nothing in
		''' this class stops both from being True, or both False.
		''' </summary>
		Private _IsGroup As Boolean
		Public Property IsGroup() As Boolean
			Get
				Return _IsGroup
			End Get
			Set(ByVal Value As Boolean)
				_IsGroup = Value
			End Set
		End Property

		Private _IsCharge As Boolean
		Public Property IsCharge() As Boolean
			Get
				Return _IsCharge
			End Get
			Set(ByVal Value As Boolean)
				_IsCharge = Value
			End Set
		End Property

        Private _IsCredit As Boolean
        Public Property IsCredit() As Boolean
            Get
                Return _IsCredit
            End Get
            Set(ByVal Value As Boolean)
                _IsCredit = Value
            End Set
        End Property

        ''' <summary>
        ''' IsIdCaptura keeps the column name as its property name, unlike the other flags.
        ''' </summary>
        Private _IsIdCaptura As Boolean
        Public Property IsIdCaptura() As Boolean
            Get
                Return _IsIdCaptura
            End Get
            Set(ByVal Value As Boolean)
                _IsIdCaptura = Value
            End Set
        End Property

    End Class
End Namespace
