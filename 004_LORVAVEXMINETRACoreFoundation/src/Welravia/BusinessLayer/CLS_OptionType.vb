Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Namespace Welravia.BusinessLayer
Public Class CLS_OptionType
    ''' <summary>
    ''' Every lookup and save in this class is passed straight to this data-layer object, which is
    ''' created once per instance.
    ''' </summary>
    Private dataLayer As CLS_EXEC02
    Private _connString As String

    ''' <summary>
    ''' _connString stays Nothing here, so the ConnectionString property returns Nothing until it is
    ''' set, whatever connection the data layer itself uses.
    ''' </summary>
    Public Sub New()
        dataLayer = New CLS_EXEC02()
    End Sub
    Public Sub New(ByVal ConnectionString As String)
        dataLayer = New CLS_EXEC02(ConnectionString)
        _connString = ConnectionString
    End Sub

    Public Property ConnectionString() As String
        Get
            Return _connString
        End Get
        Set(ByVal value As String)
            ' Setting the property also forwards the value to the data layer, so later calls use
            ' the new connection. Reading it returns only the local copy.
            _connString = value
            If Not dataLayer Is Nothing Then
                dataLayer.ConnectionString = _connString
            End If
        End Set
    End Property

    Public Function GetEntityObject(ByVal Id As Integer) As CLS_OptionTypeInfo
        Return dataLayer.GetEntityObject(Id)
    End Function

    ''' <summary>
    ''' This overload is chosen when a String is passed. An Integer goes to the Id lookup above.
    ''' </summary>
    Public Function GetEntityObject(ByVal OptionType As String) As CLS_OptionTypeInfo
        Return dataLayer.GetEntityObject(OptionType)
    End Function

    Public Function GetId(ByVal OptionType As String) As Integer
        Return dataLayer.GetId(OptionType)
    End Function


    Public Function GetOptionTypeTable() As DataTable
        Return dataLayer.GetOptionTypeTable()
    End Function

    ''' <summary>
    ''' A Nothing argument throws. Id 0 inserts and returns the value from Insert; any other Id
    ''' returns the value from Update.
    ''' </summary>
    Public Function Save(ByVal ExeConfig As CLS_OptionTypeInfo) As Integer
        Try
            If Not ExeConfig Is Nothing Then
                ' Id 0 marks a record not yet stored. For example, Id 0 calls Insert and Id 7
                ' calls Update, and either result is returned unchanged.
                If ExeConfig.Id = 0 Then
                    Dim id As Integer
                    id = dataLayer.Insert(ExeConfig)
                    Return id
                Else
                    Dim n As Integer
                    n = dataLayer.Update(ExeConfig)
                    Return n
                End If
            Else
                ' This throw is caught by the Catch below, so the caller sees this text embedded
                ' inside the general save-failure message.
                Throw New Exception("No se proporcionó suficiente información para guardar.")
            End If


        Catch ex As Exception
            Dim msg As String
            msg = String.Format("No se pudo guardar la configuracion del archivo ejecutable porque se produjo la siguiente excepcion: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    Public Function FindBy(ByVal ExeConfig As CLS_OptionTypeInfo) As List(Of CLS_OptionTypeInfo)
        Return dataLayer.FindBy(ExeConfig)
    End Function

End Class
End Namespace
