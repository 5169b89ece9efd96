Imports System.ComponentModel

Namespace eBook.EntityObjects.InternalBooks
  
    ''' <summary>
    ''' An installable companion product. Text properties start as Nothing; only the two dates get
    ''' an explicit starting value.
    ''' </summary>
    Public Class CLS_ProductoSatelliteInfo

		''' <summary>
		''' License is read from "ProductLicense", not "License"; the other constants match their
		''' property names.
		''' </summary>
		Public Class Fieldnames
			''' <summary>
			''' Nombre de la columna Id
			''' </summary>
			Public Const Id As String = "NUM_DOC"
			''' <summary>
			''' Nombre de la columna Name
			''' </summary>
			Public Const Name As String = "Name"
			''' <summary>
			''' Nombre de la columna Version
			''' </summary>
			Public Const Version As String = "Version"
			''' <summary>
			''' Nombre de la columna Description
			''' </summary>
			Public Const Description As String = "Description"
			''' <summary>
			''' Nombre de la columna URL
			''' </summary>
			Public Const URL As String = "URL"
			''' <summary>
			''' Nombre de la columna ExeFile
			''' </summary>
			Public Const ExeFile As String = "ExeFile"
			''' <summary>
			''' Nombre de la columna Icon
			''' </summary>
			Public Const Icon As String = "Icon"
			''' <summary>
			''' Nombre de la columna ExpirationDate
			''' </summary>
			Public Const ExpirationDate As String = "ExpirationDate"
			''' <summary>
			''' Nombre de la columna InstallationDate
			''' </summary>
			Public Const InstallationDate As String = "InstallationDate"
			''' <summary>
			''' Nombre de la columna License (Aún no existe en la BD)
			''' </summary>
			Public Const License As String = "ProductLicense"
			''' <summary>
			''' Nombre de la columna TipoInstalacion de la BD
			''' </summary>
			Public Const TipoInstalacion As String = "TipoInstalacion"
			''' <summary>
			''' Nombre de la columna ProductosPorBloquear de la BD SPTGQ_PRODUCTOSSATELITE
			''' </summary>
			Public Const ProductosPorBloquear As String = "ProductosPorBloquear"
			''' <summary>
			''' Nombre de la columna URLBoletin de la BD SPTGQ_PRODUCTOSSATELITE
			''' </summary>
			Public Const URLBoletin As String = "URLBoletin"
		End Class

		''' <summary>
		''' A DateTime cannot be Nothing, so MinValue marks "no date". It is already the field
		''' default, and setting it here keeps that marker explicit. Callers should test against
		''' MinValue before showing or saving a date.
		''' </summary>
		Public Sub New()
			ExpirationDate = DateTime.MinValue
			InstallationDate = DateTime.MinValue
		End Sub


		Private _Id As Integer
		Public Property Id() As Integer
			Get
				Return _Id
			End Get
			Set(ByVal Value As Integer)
				_Id = Value
			End Set
		End Property

		Private _Name As String
		Public Property Name() As String
			Get
				Return _Name
			End Get
			Set(ByVal Value As String)
				_Name = Value
			End Set
		End Property

		''' <summary>
		''' Version is text, so ordering compares characters, not numbers: "10.0" sorts before
		''' "9.0".
		''' </summary>
		Private _Version As String
		Public Property Version() As String
			Get
				Return _Version
			End Get
			Set(ByVal Value As String)
				_Version = Value
			End Set
		End Property

		Private _Description As String
		Public Property Description() As String
			Get
				Return _Description
			End Get
			Set(ByVal Value As String)
				_Description = Value
			End Set
		End Property

		Private _Url As String
		Public Property URL() As String
			Get
				Return _Url
			End Get
			Set(ByVal Value As String)
				_Url = Value
			End Set
		End Property

		Private _ExeFile As String
		Public Property ExeFile() As String
			Get
				Return _ExeFile
			End Get
			Set(ByVal Value As String)
				_ExeFile = Value
			End Set
		End Property

		Private _Icon As String
		Public Property Icon() As String
			Get
				Return _Icon
			End Get
			Set(ByVal Value As String)
				_Icon = Value
			End Set
		End Property

		Private _ExpirationDate As DateTime
		Public Property ExpirationDate() As DateTime
			Get
				Return _ExpirationDate
			End Get
			Set(ByVal Value As DateTime)
				_ExpirationDate = Value
			End Set
		End Property

		Private _License As String
		Public Property License() As String
			Get
				Return _License
			End Get
			Set(ByVal Value As String)
				_License = Value
			End Set
		End Property

		Private _InstallationDate As DateTime
		Public Property InstallationDate() As DateTime
			Get
				Return _InstallationDate
			End Get
			Set(ByVal Value As DateTime)
				_InstallationDate = Value
			End Set
		End Property

		''' <summary>
		''' 0 when the column was never assigned.
		''' </summary>
		Private _TipoInstalacion As Integer
		Public Property TipoInstalacion() As Integer
			Get
				Return _TipoInstalacion
			End Get
			Set(ByVal Value As Integer)
				_TipoInstalacion = Value
			End Set
		End Property

		''' <summary>
		''' Kept as the raw column text; any splitting into product entries happens outside this
		''' class.
		''' </summary>
		Private _ProductosPorBloquear As String
		Public Property ProductosPorBloquear() As String
			Get
				Return _ProductosPorBloquear
			End Get
			Set(ByVal Value As String)
				_ProductosPorBloquear = Value
			End Set
		End Property

		Private _URLBoletin As String
		Public Property URLBoletin() As String
			Get
				Return _URLBoletin
			End Get
			Set(ByVal Value As String)
				_URLBoletin = Value
			End Set
		End Property


    End Class

End Namespace
