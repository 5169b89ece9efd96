' Holds a company's identity, address, tax data and three contact slots, and normalizes each
' string when it is assigned rather than when it is read. The key and name setters reject bad
' input by throwing. The other string setters trim, upper-case and cut the value to a fixed
' length, and they ignore Nothing or an empty string, so that field keeps its previous value.
' Callers filling the object can assign properties in any order, but they must catch exceptions
' from CveCia and NomCia.
Imports System.Data.SqlClient

Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA
Imports LORVAVEX.MINETRA.CoreConfig

Namespace CRM.EntityObjects
Public Class CLS_HotelCompanyInfo
    Private _cveCia As String = String.Empty
    Private _nomCia As String = String.Empty
    ''' <summary>
    ''' Table type defaults to F.
    ''' </summary>
    Private _tipoTabla As Char = "F"c
    Private _direcc As String = String.Empty
    Private _coloni As String = String.Empty
    Private _ciudad As String = String.Empty
    Private _estado As String = String.Empty
    Private _pais As String = String.Empty
    Private _codPos As String = String.Empty
    Private _telefo As String = String.Empty
    Private _fax As String = String.Empty
    Private _email As String = String.Empty
    Private _rfc As String = String.Empty
    Private _razonS As String = String.Empty

    Private _conta1 As String = String.Empty
    Private _conta2 As String = String.Empty
    Private _conta3 As String = String.Empty
    Private _puesC1 As String = String.Empty
    Private _puesC2 As String = String.Empty
    Private _puesC3 As String = String.Empty
    Private _email1 As String = String.Empty
    Private _email2 As String = String.Empty
    Private _email3 As String = String.Empty
    Private _telC1 As String = String.Empty
    Private _telC2 As String = String.Empty
    Private _telC3 As String = String.Empty
    Private _extC1 As String = String.Empty
    Private _extC2 As String = String.Empty
    Private _extC3 As String = String.Empty
    Private _cvSeme As String = String.Empty
    ''' <summary>
    ''' This field has no initializer, unlike the other string fields, so FolCed returns Nothing
    ''' until a non-empty value is assigned.
    ''' </summary>
    Private _folCed As String
    ''' <summary>
    ''' Defaults to 1.
    ''' </summary>
    Private _oriEmp As Integer = 1

    Private _otro19 As String = String.Empty
    Private _otro20 As String = String.Empty

    ''' <summary>
    ''' Getters return the stored value, which was already normalized by the setter.
    ''' </summary>
    Public Property CveCia As String
        Get
            Return _cveCia
        End Get
        Set(ByVal value As String)
            ' Accepts 1 to 4 characters, counted before trimming. For example, "ab" is stored as
            ' "AB", but " abcd" (5 characters) throws even though it trims to 4. A whitespace-only
            ' value such as "  " passes and is stored as an empty string. Nothing or an empty
            ' string throws.
            If Not String.IsNullOrEmpty(value) AndAlso value.Length > 0 AndAlso value.Length < 5 Then
                _cveCia = value.Trim.ToUpper
            Else
                ' A plain Exception is thrown, so callers cannot tell it apart by type from other
                ' failures.
                Throw New Exception("Clave de Compañía Inicializada O Mayor a 4 Caracteres.")
            End If
        End Set
    End Property

    Public Property NomCia As String
        Get
            Return _nomCia
        End Get
        Set(ByVal value As String)
            ' Follows the same rule as CveCia, with a limit of 100 untrimmed characters: a
            ' 101-character name throws instead of being cut.
            If Not String.IsNullOrEmpty(value) AndAlso value.Length > 0 AndAlso value.Length <= 100 Then
                _nomCia = value.Trim.ToUpper
            Else
                Throw New Exception("Nombre de Compañía Inicializada O Mayor a 100 Caracteres.")
            End If
        End Set
    End Property

    Public Property TypTab As Char
        Get
            Return _tipoTabla
        End Get
        Set(ByVal value As Char)
            ' There is no check or normalization, so lower-case or blank characters are stored as
            ' given.
            _tipoTabla = value
        End Set
    End Property

    Public Property Direcc As String
        Get
            Return _direcc
        End Get
        Set(ByVal value As String)
            ' Nothing or an empty string is ignored, so assigning "" cannot clear the address, but
            ' a whitespace-only value trims to "" and does clear it. Trim runs before Mid, so
            ' leading spaces do not use up the limit, and a 120-character address keeps its first
            ' 100.
            If Not String.IsNullOrEmpty(value) Then
                _direcc = Mid(value.Trim.ToUpper, 1, 100)
            End If
        End Set
    End Property

    Public Property Coloni As String
        Get
            Return _coloni
        End Get
        Set(ByVal value As String)
            ' Colonia, city, state and country are each cut to 50 characters after trimming and
            ' upper-casing. For example, "  centro " becomes "CENTRO".
            If Not String.IsNullOrEmpty(value) Then
                _coloni = Mid(value.Trim.ToUpper, 1, 50)
            End If
        End Set
    End Property

    Public Property Ciudad As String
        Get
            Return _ciudad
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _ciudad = Mid(value.Trim.ToUpper, 1, 50)
            End If
        End Set
    End Property

    Public Property Estado As String
        Get
            Return _estado
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _estado = Mid(value.Trim.ToUpper, 1, 50)
            End If
        End Set
    End Property

    Public Property Pais As String
        Get
            Return _pais
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _pais = Mid(value.Trim.ToUpper, 1, 50)
            End If
        End Set
    End Property

    Public Property CodPos As String
        Get
            Return _codPos
        End Get
        Set(ByVal value As String)
            ' Cut to 10 characters; ToUpper also changes any letters in the postal code.
            If Not String.IsNullOrEmpty(value) Then
                _codPos = Mid(value.Trim.ToUpper, 1, 10)
            End If
        End Set
    End Property

    Public Property Telefo As String
        Get
            Return _telefo
        End Get
        Set(ByVal value As String)
            ' Phone and fax keep 20 characters; ToUpper leaves digits and symbols unchanged.
            If Not String.IsNullOrEmpty(value) Then
                _telefo = Mid(value.Trim.ToUpper, 1, 20)
            End If
        End Set
    End Property

    Public Property Fax As String
        Get
            Return _fax
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                ' Mid counts from position 1, so the first 20 characters are kept, not the last.
                _fax = Mid(value.Trim.ToUpper, 1, 20)
            End If
        End Set
    End Property

    Public Property Email As String
        Get
            Return _email
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _email = Mid(value.Trim.ToUpper, 1, 100)
            End If
        End Set
    End Property

    Public Property RFC As String
        Get
            Return _rfc
        End Get
        Set(ByVal value As String)
            ' Trimmed and upper-cased, up to 20 characters.
            If Not String.IsNullOrEmpty(value) Then
                _rfc = Mid(value.Trim.ToUpper, 1, 20)
            End If
        End Set
    End Property

    Public Property RazonS As String
        Get
            Return _razonS
        End Get
        Set(ByVal value As String)
            ' The business name allows 200 characters, the longest limit in the class.
            If Not String.IsNullOrEmpty(value) Then
                _razonS = Mid(value.Trim.ToUpper, 1, 200)
            End If
        End Set
    End Property

    Public Property Conta1 As String
        Get
            Return _conta1
        End Get
        Set(ByVal value As String)
            ' Conta1 to Conta3, PuesC1 to PuesC3 and Email1 to Email3 are all cut to 100
            ' characters. Only a non-empty assignment changes a slot, so unused slots stay empty.
            If Not String.IsNullOrEmpty(value) Then
                _conta1 = Mid(value.Trim.ToUpper, 1, 100)
            End If
        End Set
    End Property

    Public Property Conta2 As String
        Get
            Return _conta2
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _conta2 = Mid(value.Trim.ToUpper, 1, 100)
            End If
        End Set
    End Property

    Public Property Conta3 As String
        Get
            Return _conta3
        End Get
        Set(ByVal value As String)
            ' Setting Conta3 alone leaves Conta1 and Conta2 empty, because the slots are
            ' independent.
            If Not String.IsNullOrEmpty(value) Then
                _conta3 = Mid(value.Trim.ToUpper, 1, 100)
            End If
        End Set
    End Property

    Public Property PuesC1 As String
        Get
            Return _puesC1
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _puesC1 = Mid(value.Trim.ToUpper, 1, 100)
            End If
        End Set
    End Property

    Public Property PuesC2 As String
        Get
            Return _puesC2
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _puesC2 = Mid(value.Trim.ToUpper, 1, 100)
            End If
        End Set
    End Property

    Public Property PuesC3 As String
        Get
            Return _puesC3
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _puesC3 = Mid(value.Trim.ToUpper, 1, 100)
            End If
        End Set
    End Property

    Public Property Email1 As String
        Get
            Return _email1
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _email1 = Mid(value.Trim.ToUpper, 1, 100)
            End If
        End Set
    End Property

    Public Property Email2 As String
        Get
            Return _email2
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _email2 = Mid(value.Trim.ToUpper, 1, 100)
            End If
        End Set
    End Property

    Public Property Email3 As String
        Get
            Return _email3
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _email3 = Mid(value.Trim.ToUpper, 1, 100)
            End If
        End Set
    End Property

    Public Property TelC1 As String
        Get
            Return _telC1
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                ' TelC1 to TelC3 and ExtC1 to ExtC3 are cut to 20 characters.
                _telC1 = Mid(value.Trim.ToUpper, 1, 20)
            End If
        End Set
    End Property

    Public Property TelC2 As String
        Get
            Return _telC2
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _telC2 = Mid(value.Trim.ToUpper, 1, 20)
            End If
        End Set
    End Property

    Public Property TelC3 As String
        Get
            Return _telC3
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _telC3 = Mid(value.Trim.ToUpper, 1, 20)
            End If
        End Set
    End Property

    Public Property ExtC1 As String
        Get
            Return _extC1
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _extC1 = Mid(value.Trim.ToUpper, 1, 20)
            End If
        End Set
    End Property

    Public Property ExtC2 As String
        Get
            Return _extC2
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _extC2 = Mid(value.Trim.ToUpper, 1, 20)
            End If
        End Set
    End Property

    Public Property ExtC3 As String
        Get
            Return _extC3
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                _extC3 = Mid(value.Trim.ToUpper, 1, 20)
            End If
        End Set
    End Property

    Public Property CvSeme As String
        Get
            Return _cvSeme
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                ' Only 4 characters are kept: "abcde" is stored as "ABCD".
                _cvSeme = Mid(value.Trim.ToUpper, 1, 4)
            End If
        End Set
    End Property

    Public Property FolCed As String
        Get
            Return _folCed
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                ' Cut to 20 characters. An empty assignment leaves FolCed as Nothing if it was
                ' never set.
                _folCed = Mid(value.Trim.ToUpper, 1, 20)
            End If
        End Set
    End Property

    Public Property OriEmp As Integer
        Get
            Return _oriEmp
        End Get
        Set(ByVal value As Integer)
            ' There is no range check, so zero or negative values are stored as given.
            _oriEmp = value
        End Set
    End Property
    Public Property Otro19 As String
        Get
            Return _otro19
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                ' Otro19 and Otro20 keep 4 characters, like CvSeme.
                _otro19 = Mid(value.Trim.ToUpper, 1, 4)
            End If
        End Set
    End Property

    Public Property Otro20 As String
        Get
            Return _otro20
        End Get
        Set(ByVal value As String)
            If Not String.IsNullOrEmpty(value) Then
                ' For example, " x1 " becomes "X1", and a 6-character value keeps its first 4.
                _otro20 = Mid(value.Trim.ToUpper, 1, 4)
            End If
        End Set
    End Property
End Class
End Namespace
