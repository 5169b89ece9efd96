' Describes one tab of an integrator configuration, linked to that configuration by
' IdConfiguracion and positioned by OrderIndex. FieldName maps each property to its column.
Namespace eBook.EntityObjects.InternalBooks


	Public Class CLS_IntegradorPestanasInfo

		Public Property Id As Integer
		Public Property BookId As Integer
		''' <summary>
		''' PageName, PageDescription and RelationFieldName start as empty strings, while
		''' CampoPadreRelacional starts as Nothing.
		''' </summary>
		Public Property PageName As String = String.Empty
		Public Property PageDescription As String = String.Empty
		Public Property RelationType As eRelationType
		Public Property RelationFieldName As String = String.Empty

		Public Property IdConfiguracion As Integer
		Public Property ViewId As Integer
		Public Property OrderIndex As Integer
		Public Property CampoPadreRelacional As String

		''' <summary>
		''' OneToOne has the value 0, so a new instance reports OneToOne until RelationType is set.
		''' </summary>
		Public Enum eRelationType
			OneToOne
			OneToMany
		End Enum

		Public Class FieldName
			Public Const Id As String = "num_doc"
			Public Const BookId As String = "BookId"
			Public Const PageName As String = "PageName"
			Public Const PageDescription As String = "PageDescription"
			Public Const RelationType As String = "RelationType"
			''' <summary>
			''' The column is RelationField, which differs from the property name.
			''' </summary>
			Public Const RelationFieldName As String = "RelationField"
			Public Const IdConfiguracion As String = "IdConfiguracion"
			Public Const ViewId As String = "ViewId"
			Public Const OrderIndex As String = "OrderIndex"
			Public Const CampoPadreRelacional As String = "CampoPadreRelacional"
		End Class

	End Class

End Namespace
