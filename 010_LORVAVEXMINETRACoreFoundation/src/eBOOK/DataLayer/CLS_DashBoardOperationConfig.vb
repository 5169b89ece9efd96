' Holds one dashboard operation configuration record as settable properties with no behavior of
' its own; every String property starts as an empty string, so a new instance reads blank text
' rather than Nothing until assigned.
Namespace eBOOK.DataLayer

    Public Class CLS_DashBoardOperationConfig
        Public Property Id As Integer
        Public Property Encabezado As String = String.Empty
        Public Property CNivelD As String = String.Empty
        Public Property Departamento As String = String.Empty
        Public Property Oper1 As String = String.Empty
        Public Property Oper2 As String = String.Empty
        Public Property Oper3 As String = String.Empty
        ''' <summary>
        ''' The Boolean and Integer properties have no initializer, so they keep their type
        ''' defaults, False and zero, until set.
        ''' </summary>
        Public Property Print_Row As Boolean
        Public Property C100 As String = String.Empty
        Public Property D100 As String = String.Empty
        Public Property nVar As Integer
        Public Property Renglon As Integer
        Public Property Anexo As String = String.Empty
        Public Property CampoCrystal1 As String = String.Empty
        Public Property CampoCrystal2 As String = String.Empty
        Public Property CampoCrystal3 As String = String.Empty
        Public Property CuentaContable As String = String.Empty

    End Class

End Namespace
