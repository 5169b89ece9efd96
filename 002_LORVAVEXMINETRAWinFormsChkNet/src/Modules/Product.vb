''' <summary>
''' The name under which the main program's own files are kept in the DLL registry
''' (CLS_ProductsDLL), beside the satellites.
''' </summary>
Public Class Product
    Public Const Hubble As String = "Hubble"
End Class
