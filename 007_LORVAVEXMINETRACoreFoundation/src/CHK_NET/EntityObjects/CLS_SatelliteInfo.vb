' Holds the license state of one satellite program, with FieldName giving a string key for each of
' its eight properties.
Namespace CHK_NET.EntityObjects
Public Class CLS_SatelliteInfo

#Region "Fields"

    ''' <summary>
    ''' Six keys equal their property names, but VerificationDate and LicenseEnabled use the generic
    ''' keys FIELD06 and FIELD07.
    ''' </summary>
    Public Class FieldName
        Public Const ProgramCode As String = "ProgramCode"
        Public Const SerialKey As String = "SerialKey"
        Public Const CreationDate As String = "CreationDate"
        Public Const IsActive As String = "IsActive"

        Public Const ExpirationDate As String = "ExpirationDate"
        Public Const Version As String = "Version"
        Public Const VerificationDate As String = "FIELD06"
        Public Const LicenseEnabled As String = "FIELD07"
    End Class

#End Region

#Region " Public Properties "
    ''' <summary>
    ''' No constructor sets values, so strings start as Nothing, flags as False and dates as
    ''' DateTime.MinValue.
    ''' </summary>
    Public Property ProgramCode As String
    Public Property SerialKey As String
    Public Property CreationDate As DateTime
    Public Property IsActive As Boolean

    Public Property ExpirationDate As DateTime
    Public Property Version As String
    Public Property VerificationDate As DateTime
    Public Property LicenseEnabled As Boolean
#End Region

End Class
End Namespace
