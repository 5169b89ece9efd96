' Holds a record of Id, Serie, Descripcion and NextFol, with its column names in a nested
' DatabaseFieldNames class rather than the FieldName class the sibling entities use.
Namespace eBook.EntityObjects.InternalBooks


	Public Class CLS_MatriculaInfo


		Public Property NextFol As Integer
		Public Property Descripcion As String
		Public Property Serie As String
		Public Property Id As Integer

		Public Class DatabaseFieldNames
			Public Const Id As String = "Num_Doc"
			Public Const Serie As String = "Serie"
			Public Const Descripcion As String = "Descripcion"
			Public Const NextFol As String = "NextFol"

		End Class

	End Class

End Namespace
