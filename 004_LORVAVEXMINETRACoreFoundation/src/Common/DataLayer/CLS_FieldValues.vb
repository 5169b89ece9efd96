Namespace Common.DataLayer
    ''' <summary>
    ''' Un campo de un renglón de libro: columna, valor y tipo (InsertinBook, UpdateinBook).
    ''' </summary>
    Public Class CLS_FieldValues

        Public Sub New(FieldName As String, Value As Object, FieldType As FieldType)
            Me.FieldName = FieldName
            Me.Value = Value
            Me.FieldType = FieldType
        End Sub

        Public Property FieldName As String
        Public Property Value As Object
        Public Property FieldType As FieldType

        ''' <summary>
        ''' El valor como se guarda según su tipo: las claves sin espacios a los lados, los números y
        ''' las fechas vacíos (o la fecha sin capturar) como DBNull, Sí/No como 1 o 0, y el texto tal
        ''' cual (Nothing como DBNull).
        ''' </summary>
        Public Function DbValue() As Object
            If Value Is Nothing OrElse IsDBNull(Value) Then
                Return If(FieldType = FieldType.SiNo, CObj(0), DBNull.Value)
            End If
            Select Case FieldType
                Case FieldType.Clave
                    Return CStr(Value).Trim()
                Case FieldType.Numero
                    If TypeOf Value Is String AndAlso CStr(Value).Trim() = String.Empty Then Return DBNull.Value
                    Return CDec(Value)
                Case FieldType.Fecha
                    If TypeOf Value Is String AndAlso CStr(Value).Trim() = String.Empty Then Return DBNull.Value
                    Dim d As Date = CDate(Value)
                    If d = Date.MinValue Then Return DBNull.Value
                    Return d
                Case FieldType.SiNo
                    Return If(CBool(Value), 1, 0)
                Case Else
                    Return CStr(Value)
            End Select
        End Function

    End Class
End Namespace
