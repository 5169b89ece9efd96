' Holds one link between an IntegradorId and a SubconjuntoId, together with the subconjunto's
' name. Each property is backed by a private field and tagged with System.ComponentModel
' attributes that decide how property grids and data binding present it. FieldName supplies string
' keys for the four properties.
Namespace eBook.EntityObjects.InternalBooks
Public Class CLS_SubConjuntosIntegradorInfo

#Region "Nombre de campos"
	Public Class FieldName

		''' <summary>
		''' The key is lower-case "num_doc", while the semaphore class uses "NUM_DOC", so any
		''' case-sensitive comparison of the two keys treats them as different.
		''' </summary>
		Public Const Id As String = "num_doc"

		Public Const IntegradorId As String = "IntegradorId"

		Public Const SubconjuntoId As String = "SubconjuntoId"

		Public Const SubconjuntoName As String = "SubconjuntoName"

	End Class
#End Region

	''' <summary>
	''' The constructor sets nothing, so the Int32 fields start at 0 and SubconjuntoName at Nothing.
	''' </summary>
	Public Sub New()

	End Sub

#Region "Datos"

	Private m_Id As Int32
	''' <summary>
	''' Browsable(False) hides Id from property grids, while Bindable(True) still allows binding.
	''' ReadOnly(True) only affects designers, and the Set accessor below still writes m_Id.
	''' </summary>
	<System.ComponentModel.Category("Datos"),
	System.ComponentModel.Bindable(True),
	System.ComponentModel.Browsable(False),
	System.ComponentModel.DesignOnly(False),
	System.ComponentModel.ReadOnly(True),
	System.ComponentModel.Description("Indica el...")>
	Public Property Id() As Int32
		Get
			Return m_Id
		End Get
		Set(ByVal value As Int32)
			m_Id = value
		End Set
	End Property

	Private m_IntegradorId As Int32
	<System.ComponentModel.Category("Datos"),
	System.ComponentModel.Bindable(True),
	System.ComponentModel.Browsable(True),
	System.ComponentModel.DesignOnly(False),
	System.ComponentModel.ReadOnly(True),
	System.ComponentModel.Description("Indica el...")>
	Public Property IntegradorId() As Int32
		Get
			Return m_IntegradorId
		End Get
		Set(ByVal value As Int32)
			m_IntegradorId = value
		End Set
	End Property

	Private m_SubconjuntoId As Int32
	''' <summary>
	''' SubconjuntoId is hidden like Id, so only IntegradorId and SubconjuntoName show in a grid.
	''' </summary>
	<System.ComponentModel.Category("Datos"),
	System.ComponentModel.Bindable(True),
	System.ComponentModel.Browsable(False),
	System.ComponentModel.DesignOnly(False),
	System.ComponentModel.ReadOnly(True),
	System.ComponentModel.Description("Indica el...")>
	Public Property SubconjuntoId() As Int32
		Get
			Return m_SubconjuntoId
		End Get
		Set(ByVal value As Int32)
			m_SubconjuntoId = value
		End Set
	End Property

	Private m_SubconjuntoName As String
	''' <summary>
	''' DisplayName makes grids label this property "SubConjunto" instead of using its name.
	''' </summary>
	<System.ComponentModel.Category("Datos"),
	System.ComponentModel.Bindable(True),
	System.ComponentModel.Browsable(True),
	System.ComponentModel.DesignOnly(False),
	System.ComponentModel.ReadOnly(True),
	System.ComponentModel.Description("Indica el..."),
	System.ComponentModel.DisplayName("SubConjunto")>
	Public Property SubconjuntoName() As String
		Get
			Return m_SubconjuntoName
		End Get
		Set(ByVal value As String)
			m_SubconjuntoName = value
		End Set
	End Property

#End Region

End Class
End Namespace
