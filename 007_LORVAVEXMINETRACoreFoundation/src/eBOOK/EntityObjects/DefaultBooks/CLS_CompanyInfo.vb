' Flat record of a company's name, tax id, address and contact data, with nested FieldName
' constants naming the source field for each property. It has no logic and no constructor, so its
' string properties start as Nothing.
Namespace eBook.EntityObjects.DefaultBooks
    Public Class CLS_CompanyInfo


        Public Class FieldName
            ''' <summary>
            ''' Id is read from "NUM_DOC", the same key CLS_BankInfo uses.
            ''' </summary>
            Public Const Id As String = "NUM_DOC"
            Public Const Calle As String = "Calle"
            Public Const Colonia As String = "Colonia"
            Public Const CodigoPostal As String = "CodigoPostal"
            Public Const Fax As String = "Fax"
            Public Const Localidad As String = "Localidad"
            Public Const Municipio As String = "Municipio"
            Public Const NoExterior As String = "NoExterior"
            Public Const NoInterior As String = "NoInterior"
            Public Const NombreComercial As String = "NombreComercial"
            Public Const RazonSocial As String = "RazonSocial"
            Public Const Referencia As String = "Referencia"
            Public Const RFC As String = "RFC"
            Public Const Estado As String = "Estado"
            ''' <summary>
            ''' Property Telefono1 maps to the field "Telefono" while Telefono2 keeps its own name,
            ''' so lookups must use the constant, not the property name.
            ''' </summary>
            Public Const Telefono1 As String = "Telefono"
            Public Const Telefono2 As String = "Telefono2"
            Public Const Web As String = "Web"
            Public Const Correo As String = "Correo"
            Public Const Pais As String = "Pais"
        End Class


        Property Id As Integer

        ''' <summary>
        ''' There are no initializers, so unset text stays Nothing, unlike CLS_CompaniaInfo, which
        ''' starts its strings empty.
        ''' </summary>
        Property Calle As String
        Property Colonia As String
        Property CodigoPostal As String
        Property Fax As String
        Property Localidad As String
        Property Municipio As String
        Property NoExterior As String
        Property NoInterior As String
        Property NombreComercial As String
        Property RazonSocial As String
        Property Referencia As String
        Property RFC As String
        Property Estado As String
        Property Telefono1 As String
        Property Telefono2 As String
        Property Web As String
        Property Correo As String
        Property Pais As String


    End Class
End Namespace
