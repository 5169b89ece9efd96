''' <summary>
''' Kinds of the installation rules that the products service sends with a version
''' (ProductsService.CLS_ReglaInfo.Accion): 1 names a satellite that must be installed first, 2 a
''' program run after the files are in place.
''' </summary>
Public Class Reglas
    Public Const EXECUTE_AFTER As Integer = 2
End Class
