' Holds one serial key record for a program: its dates, active flag, and the sale code and
' quantity it belongs to.
Namespace Chk_Net.EntityObjects
    Public Class CLS_SatelliteSerialKeyInfo

        Public Property ProgramCode As String
        Public Property SerialKey As String
        Public Property CreationDate As DateTime
        Public Property IsActive As Boolean
        Public Property ExpirationDate As DateTime
        Public Property SaleCode As String
        Public Property SaleQuantity As Double
    End Class
End Namespace
