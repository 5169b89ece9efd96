' Holds the state of a DevExpress user control: first-run flags, a user name, password and
' reference string decrypted with AES-256 as the instance is created, a background callback, a
' loading splash, a polling timer, and project and license service objects. The constructor only
' builds the designer layout.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.EntityObjects
Imports LORVAVEX.MINETRA.CoreFoundation
Imports LORVAVEX.MINETRA.CoreFoundation.CORE
Imports LORVAVEX.EVRERA.BusinessLayer
Imports LORVAVEX.EVRERA.BackgroundTask
Imports LORVAVEX.EVRERA.Controls

Namespace Controls
    <Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial Public Class DownloadSatellitesXtraUserControl
        Inherits DevExpress.XtraEditors.XtraUserControl

        Private components As System.ComponentModel.IContainer

        Private _firstBuild As Boolean = True

        Private _firstLoad As Boolean = True

        ''' <summary>
        ''' Contraseña del usuario actual
        ''' </summary>
        Private _password As String = CLS_Encryption.AES256_Decrypt("ENCRYPTED_PASSWORD_PLACEHOLDER")

        ''' <summary>
        ''' Decrypted the same way as _password, during field initialization.
        ''' </summary>
        Private _user As String = CLS_Encryption.AES256_Decrypt("ENCRYPTED_USER_PLACEHOLDER")

        ''' <summary>
        ''' Imagen de referencia
        ''' </summary>
        Private _reference As String = CLS_Encryption.AES256_Decrypt("ENCRYPTED_REFERENCE_PLACEHOLDER")


        Public UpdateSatelite As Boolean = False

        ''' <summary>
        ''' Objeto BackgroundCallBack este objeto permite desbloquear una interfaz remota 
        ''' </summary>
        Private _backCall As CLS_BackgroundCallBack

        Private _loader As CTRL_LoadingSplash

        ''' <summary>
        ''' Created already enabled, ticking every 500 ms once the form message loop runs.
        ''' </summary>
        Private _timerWait As New System.Windows.Forms.Timer With {.Interval = 500, .Enabled = True}

        Private bEnded As Boolean = True

        Private _ProjectInfo As CLS_ProjectInfo

        Private _LicenseService As CLS_LicenseServiceProxy

        Private bCheckLicense As Boolean


        ''' <summary>
        ''' VB runs the field initializers, including the three decryptions, before
        ''' InitializeComponent, so a decryption exception stops construction before any layout
        ''' exists.
        ''' </summary>
        Public Sub New()
            InitializeComponent()
        End Sub


    End Class
End Namespace
