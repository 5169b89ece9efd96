Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.CHK_NET.EntityObjects

Namespace Controls
''' <summary>
''' Asks for a satellite's serial key and checks it with the licence service. The key counts as
''' valid only when the service knows it for this ProgramCode, it is active and it has not
''' expired; any change to the key makes it invalid again until it is checked once more.
''' </summary>
Public Class ValidateSatelliteSerialKeyXtraUserControl

    Private _IsValid As Boolean
    Private _ProgramCode As String

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "PROPIEDADES"

    Public Property LicenseServiceProxy As CLS_LicenseServiceProxy

    ''' <summary>
    ''' The product page offered to the user who has no key yet.
    ''' </summary>
    Public Property ProductUrl As String

    Public Property ProgramCode As String
        Get
            Return _ProgramCode
        End Get
        Set(ByVal value As String)
            ' A key checked for another satellite says nothing about this one.
            If Not String.Equals(_ProgramCode, value) Then Me.IsValid = False
            _ProgramCode = value
        End Set
    End Property

    Public Property SerialKey As String
        Get
            Return Me.SerialKeyTextEdit.Text.Trim
        End Get
        Set(ByVal value As String)
            Me.SerialKeyTextEdit.Text = value
        End Set
    End Property

    Public Property IsValid As Boolean
        Get
            Return _IsValid
        End Get
        Set(ByVal value As Boolean)
            _IsValid = value
            Me.StatusLabelControl.Text = If(value, String.Format("Licencia válida hasta {0}", Me.ExpirationDate.ToShortDateString), String.Empty)
        End Set
    End Property

    Public Property ExpirationDate As Date

#End Region

#Region "EVENTOS"

    Private Sub SerialKeyTextEdit_TextChanged(sender As Object, e As EventArgs) Handles SerialKeyTextEdit.TextChanged
        Me.IsValid = False
    End Sub

    Private Sub ValidateSimpleButton_Click(sender As Object, e As EventArgs) Handles ValidateSimpleButton.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            If Not Me.ValidateSerialKey() Then
                MessageBox.Show("El serial no es válido para este satélite.", "Licencias", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("No fue posible validar el serial. {0}", ex.Message), "Licencias", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ProductLinkLabelControl_Click(sender As Object, e As EventArgs) Handles ProductLinkLabelControl.Click
        If Not String.IsNullOrEmpty(Me.ProductUrl) Then Process.Start(Me.ProductUrl)
    End Sub

#End Region

#Region "METODOS"

    ''' <summary>
    ''' Asks the licence service for the key of ProgramCode. Without a proxy, a program code or a
    ''' key nothing is asked and the key stays invalid.
    ''' </summary>
    Public Function ValidateSerialKey() As Boolean
        Me.IsValid = False
        If Me.LicenseServiceProxy Is Nothing OrElse String.IsNullOrEmpty(Me.ProgramCode) OrElse String.IsNullOrEmpty(Me.SerialKey) Then Return False

        Dim info As CLS_SatelliteSerialKeyInfo = Me.LicenseServiceProxy.GetSatelliteSerialKey(Me.ProgramCode, Me.SerialKey)
        If info Is Nothing OrElse Not info.IsActive Then Return False
        If Not String.Equals(info.ProgramCode, Me.ProgramCode, StringComparison.OrdinalIgnoreCase) Then Return False
        If info.ExpirationDate < Date.Today Then Return False

        Me.ExpirationDate = info.ExpirationDate
        Me.IsValid = True
        Return True
    End Function

    ''' <summary>
    ''' Registers the key for the project with the licence service and then on this computer. The
    ''' key is checked again first, whatever IsValid says; an invalid key registers nothing.
    ''' </summary>
    Public Function RegisterSerialKey(ByVal ProjectId As Integer) As Boolean
        Try
            If Not Me.ValidateSerialKey() Then
                MessageBox.Show("El serial no es válido para este satélite.", "Licencias", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If Not Me.LicenseServiceProxy.RegisterSatelliteSerialKey(ProjectId, Me.ProgramCode, Me.SerialKey) Then
                MessageBox.Show("El servicio de licencias no registró el serial.", "Licencias", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            Dim satelliteBAL As New CLS_SatelliteBAL
            satelliteBAL.RegisterSatelliteSerialKey(Me.ProgramCode, Me.SerialKey)
            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format("No fue posible registrar el serial. {0}", ex.Message), "Licencias", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

#End Region

End Class
End Namespace
