' Company data loaded at run time. The constructor gives every text property an empty string and
' the address a new CLS_DomicilioInfo, so none of them starts as Nothing.
Namespace eBook.EntityObjects.DefaultBooks
    ''' <summary>
    ''' La informacion de la compañia que habra de cargarse por Run Time
    ''' </summary>
    Public Class CLS_CompaniaInfo

        Public Sub New()
            _Rfc = String.Empty
            _NombreComercial = String.Empty
            _RazonSocial = String.Empty
            _DomicilioFical = New CLS_DomicilioInfo
            _Telefono = String.Empty
        End Sub

        Public Property Id As Integer = 0
        Public Property Rfc As String
            Get
                ' Returns a cleaned copy while the raw value stays stored, so reading after
                ' setting " HYS123 " gives "123".
                Return ParseRfcString(_Rfc)
            End Get
            Set(value As String)
                _Rfc = value
            End Set
        End Property
        Public Property NombreComercial As String
        Public Property RazonSocial As String
        Public Property DomicilioFical As CLS_DomicilioInfo
        Public Property Telefono As String


        ''' <summary>
        ''' Trims the text, then deletes every occurrence of "HYS" and "XBC" anywhere in it. Nothing
        ''' or empty input comes back unchanged.
        ''' </summary>
        Function ParseRfcString(Rfc As String) As String

            Dim result As String = Rfc

            If Not String.IsNullOrEmpty(Rfc) Then
                result = Rfc.Trim()
                result = Replace(result, "HYS", String.Empty)
                result = Replace(result, "XBC", String.Empty)
            End If

            Return result

        End Function

#Region "Private Atributes"
        Dim _Rfc As String
#End Region

    End Class
End Namespace
