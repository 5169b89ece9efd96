Namespace ProductsService

    ''' <summary>
    ''' The names CLS_SatelliteInstaller reads an installation by: Name is the product it installs
    ''' (Producto) and NewVersion the version it brings (Version). Read-only, so the SOAP messages
    ''' keep the service's fields only.
    ''' </summary>
    Partial Public Class CLS_InstalacionInfo
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property Name As String
            Get
                Return Me.Producto
            End Get
        End Property

        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property NewVersion As String
            Get
                Return Me.Version
            End Get
        End Property
    End Class

    ''' <summary>
    ''' RuleType is the kind of the rule, its Accion (see Reglas).
    ''' </summary>
    Partial Public Class CLS_ReglaInfo
        <System.Xml.Serialization.XmlIgnore()>
        Public ReadOnly Property RuleType As Integer
            Get
                Return Me.Accion
            End Get
        End Property
    End Class

End Namespace
