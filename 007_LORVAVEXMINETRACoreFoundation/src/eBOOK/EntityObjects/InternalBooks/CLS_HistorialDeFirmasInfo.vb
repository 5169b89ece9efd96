' Holds one signature-history record as plain properties. The nested FieldName class gives the
' column name each property is read from or written to. The class itself does no loading or
' validation.
Namespace eBook.EntityObjects.InternalBooks


	Public Class CLS_HistorialDeFirmasInfo


		Public Property Id As Integer
		Public Property FechaVisto As DateTime
		Public Property Iniciales As String
		Public Property GrupoFirmante As Integer
		Public Property DocId As Integer
		Public Property Ciclo As Integer
		Public Property FirmaEncriptada As String
		Public Property Cancelada As Integer
		''' <summary>
		''' As a non-nullable DateTime, FechaCancelacion holds DateTime.MinValue until it is
		''' assigned, and so does FechaVisto.
		''' </summary>
		Public Property FechaCancelacion As DateTime
		Public Property GrupoOrden As Integer
		Public Property DocumentoBookId As Integer
		Public Property OrdenPaso As Integer
		Public Property Devuelto As Boolean
		Public Class FieldName
			''' <summary>
			''' Some column names differ from the property names: Id reads NUM_DOC, DocId pairs with
			''' the lower-case constant docId for IdDocumento, and Ciclo pairs with IdCiclo.
			''' </summary>
			Public Const Id As String = "NUM_DOC"
			Public Const FechaVisto As String = "FechaVisto"
			Public Const Iniciales As String = "Iniciales"
			Public Const GrupoFirmante As String = "GrupoFirmante"
			Public Const docId As String = "IdDocumento"
			Public Const Ciclo As String = "IdCiclo"
			Public Const FirmaEncriptada As String = "FirmaEncriptada"
			Public Const Cancelada As String = "Cancelada"
			Public Const FechaCancelacion As String = "FechaCancelacion"
			Public Const GrupoOrden As String = "GrupoOrden"
			Public Const DocumentoBookId As String = "DocumentoBookId"
			Public Const OrdenPaso As String = "OrdenPaso"
			Public Const Devuelto As String = "Devuelto"
		End Class

	End Class

End Namespace
