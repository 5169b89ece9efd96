' Serves menu option records by handing every request to a CLS_FILE01 data-layer object that each
' constructor creates and the class keeps. Setting ConnectionString also updates that object, so
' later lookups, saves and option tables use the new connection. GetMenuOption fills a probe
' CLS_MenuOptionInfo with only MenuId and reuses FindBy to fetch the first match.
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.DataLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Welravia.EntityObjects
Namespace Welravia.BusinessLayer
Public Class CLS_MENU_FILE
    Private dataLayer As CLS_FILE01
    Private _connString As String
    ''' <summary>
    ''' With this constructor _connString stays Nothing, so the ConnectionString getter returns
    ''' Nothing until the property is set.
    ''' </summary>
    Public Sub New()
        dataLayer = New CLS_FILE01()
    End Sub
    Public Sub New(ByVal ConnectionString As String)
        dataLayer = New CLS_FILE01(ConnectionString)
        _connString = ConnectionString
    End Sub
    Public Property ConnectionString() As String
        Get
            Return _connString
        End Get
        Set(ByVal value As String)
            _connString = value
            If Not dataLayer Is Nothing Then
                dataLayer.ConnectionString = value
            End If
        End Set
    End Property

    Public Function GetEntityObject(ByVal Id As Integer, ByVal IncludeFile As Boolean) As CLS_MenuOptionInfo
        Return dataLayer.GetEntityObject(Id, IncludeFile)
    End Function

    Public Function Save(ByVal ItemConfig As CLS_MenuOptionInfo) As Integer
        ' An Id of 0 means the record is not stored yet, so it is inserted; any other Id,
        ' negatives included, is updated.
        If ItemConfig.Id = 0 Then
            Return dataLayer.Insert(ItemConfig)
        Else
            Return dataLayer.Update(ItemConfig)
        End If
    End Function

    Public Function FindBy(ByVal ItemConfig As CLS_MenuOptionInfo, ByVal IncludeFile As Boolean) As List(Of CLS_MenuOptionInfo)
        Return dataLayer.FindBy(ItemConfig, IncludeFile)
    End Function

    Public Function GetMenuOption(ByVal MenuId As Integer) As CLS_MenuOptionInfo
        Try
            Dim ItemConfig As New CLS_MenuOptionInfo
            Dim data As List(Of CLS_MenuOptionInfo)
            With ItemConfig
                .MenuId = MenuId
                ' File contents are not loaded, and if several rows share the MenuId only the
                ' first is returned.
                data = FindBy(ItemConfig, False)
                If Not data Is Nothing Then
                    If data.Count > 0 Then
                        Return data(0)
                    End If
                End If
                ' The Catch below catches this throw too, so when no row is found the caller's
                ' message ends with this text after the colon.
                Throw New Exception("No se pudo obtener el registro de la ruta de menu.")
            End With

        Catch ex As Exception
            Dim msg As String
            msg = String.Format("No se pudo obtener la ruta del menu porque se produjo la siguiente excepcion: {0}", ex.Message)
            Console.WriteLine(msg)
            Throw New Exception(msg)
        End Try
    End Function

    Public Function GetOptionTable() As DataTable
        Return dataLayer.GetOptionTable()
    End Function

    Public Function GetOptionTableForUser(ByVal Usuario As PROCNASA.Classes.CLS_USUARIO) As DataTable
        Return dataLayer.GetOptionTableForUSer(Usuario.Iniciales, Usuario.PositionCode, Usuario.GroupCode)
    End Function

    Public Function GetOptionTable(ByVal IncludeFileData As Boolean) As DataTable
        Return dataLayer.GetOptionTable(IncludeFileData)
    End Function
End Class
End Namespace
