Namespace eBook.BusinessLayer
''' <summary>
''' Groups the members that the internal book components share; CLS_ResultadoProceso_BAL imports
''' it. It holds none of its own yet.
''' </summary>
Public NotInheritable Class CLS_ManagerComponent
    Private Sub New()
    End Sub
End Class
End Namespace
