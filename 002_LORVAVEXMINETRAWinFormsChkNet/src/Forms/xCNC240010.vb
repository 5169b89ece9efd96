' Dialog that collects a serial key and closes with an OK result once registration succeeds.
' ProgramCode, LicenseServiceProxy, IsValid and ProductUrl store nothing on the form and pass
' straight through to the embedded ValidateSerial1 control. ProjectId is the only value kept on
' the form, and it is handed to RegisterSerialKey when OK is clicked.
Imports Procnasa.Data
Imports Procnasa.Data.Chk_Net
Imports Procnasa.Data.Chk_Net.DataAccess
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Namespace Forms
Public Class xCNC240010

    ''' <summary>
    ''' The setter writes both the label and ValidateSerial1, but the getter reads only the label
    ''' text.
    ''' </summary>
    Public Property ProgramCode() As String
        Get
            Return Me.lblamcMessage.Text
        End Get
        Set(ByVal value As String)
            Me.lblamcMessage.Text = value
            Me.ValidateSerial1.ProgramCode = value
        End Set
    End Property

    Public Property LicenseServiceProxy() As CLS_LicenseServiceProxy
        Get
            Return Me.ValidateSerial1.LicenseServiceProxy
        End Get
        Set(ByVal value As CLS_LicenseServiceProxy)
            ValidateSerial1.LicenseServiceProxy = value
        End Set
    End Property

    Public Property IsValid As Boolean
        Get
            Return Me.ValidateSerial1.IsValid
        End Get
        Set(ByVal value As Boolean)
            Me.ValidateSerial1.IsValid = value
        End Set
    End Property

    Private _projectId As Integer
    Public Property ProjectId As Integer
        Get
            Return Me._projectId
        End Get
        Set(ByVal value As Integer)
            Me._projectId = value
        End Set
    End Property

    Public Property ProductUrl As String
        Get
            Return Me.ValidateSerial1.ProductUrl
        End Get
        Set(value As String)
            Me.ValidateSerial1.ProductUrl = value
        End Set
    End Property

    Private Sub xCNC240010_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' When RegisterSerialKey returns False, the dialog stays open with no result set, so the user
    ''' can retry.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click

        If ValidateSerial1.RegisterSerialKey(Me.ProjectId) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' The message reaches the ribbon form only when FindForm returns an eBookGeneralRibbonForm;
    ''' otherwise it is dropped.
    ''' </summary>
    Private Sub SetProgramMessage(ByVal sMessage As String)
        Dim oForm As eBookGeneralRibbonForm = TryCast(Me.FindForm(), eBookGeneralRibbonForm)
        If oForm IsNot Nothing Then
            oForm.SetProgramMessage(sMessage)
        End If
    End Sub

End Class
End Namespace
