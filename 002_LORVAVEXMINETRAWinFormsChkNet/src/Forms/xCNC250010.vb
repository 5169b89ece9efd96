' A dialog where the user picks one of two options in a radio group. Picking the second option
' turns on an embedded serial-key validation control, and accepting then needs that control to
' report a valid license. The license proxy and serial key are read and written straight through
' on that control. The bEnableEvents flag keeps the load and accept handlers from re-entering each
' other.
Imports DevExpress.XtraBars
Imports LORVAVEX.MINETRA.CoreFoundation.Chk_Net.BusinessLayer

Namespace Forms
Public Class xCNC250010

    Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Inicializar cualquier inicialización agregada después de la llamada a InitializeComponent().

    End Sub

    ''' <summary>
    ''' Passes straight through to the embedded control, so whatever sets this before showing the
    ''' dialog is what the control validates with.
    ''' </summary>
    Public Property LicenseServiceProxy As CLS_LicenseServiceProxy
        Get
            Return ValidateSatelliteSerialKeyXtraUserControl1.LicenseServiceProxy
        End Get
        Set(value As CLS_LicenseServiceProxy)
            ValidateSatelliteSerialKeyXtraUserControl1.LicenseServiceProxy = value
        End Set
    End Property
    Public Property SerialKey As String
        Get
            Return ValidateSatelliteSerialKeyXtraUserControl1.SerialKey
        End Get
        Set(value As String)
            ValidateSatelliteSerialKeyXtraUserControl1.SerialKey = value
        End Set
    End Property
    ''' <summary>
    ''' When True at load, the first option is locked out and the validation path is forced.
    ''' </summary>
    Public Property LimitarDemo As Boolean

    Private Sub RadioGroup1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioGroup1.SelectedIndexChanged
        ' Index 0 disables the key control, and index 1 enables it. Any other index, such as -1
        ' when nothing is selected, leaves it unchanged.
        Select Case RadioGroup1.SelectedIndex
            Case 0
                ValidateSatelliteSerialKeyXtraUserControl1.Enabled = False
            Case 1
                ValidateSatelliteSerialKeyXtraUserControl1.Enabled = True
            Case Else
                Exit Sub
        End Select
    End Sub

    Private Sub AcceptSimpleButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcceptSimpleButton.Click

        If bEnableEvents Then
            bEnableEvents = False
            Try
                SetProgramMessage("Validando informacion...")
                ' Exit Sub inside Try still runs Finally, so the message, cursor and flag are
                ' reset either way.
                If Not Validate_Struct_Valida_Datos() Then Exit Sub

                Me.DialogResult = DialogResult.OK
                Me.Close()

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                SetProgramMessage(String.Empty)
                Me.Cursor = Cursors.Default
                bEnableEvents = True
            End Try
        End If

    End Sub

    Private Sub xCNC250010_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' bStart limits this setup to the first Load.
        If bStart Then
            bStart = False
            Me.Cursor = Cursors.WaitCursor
            FormNameBarStaticItem.Caption = Name

            If bEnableEvents Then
                bEnableEvents = False
                Try

                    If LimitarDemo Then
                        RadioGroup1.Properties.Items(0).Enabled = False
                        ' Selecting index 1 raises SelectedIndexChanged, which enables the key
                        ' control, because that handler does not check bEnableEvents.
                        RadioGroup1.SelectedIndex = 1
                    End If

                    SetProgramMessage("Cargando Informacion....")

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    SetProgramMessage(String.Empty)
                    Me.Cursor = Cursors.Default
                    bEnableEvents = True
                End Try
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True unless index 1 is selected and the control is not valid, in which case it
    ''' throws instead of returning False.
    ''' </summary>
    Private Function Validate_Struct_Valida_Datos() As Boolean
        Select Case RadioGroup1.SelectedIndex
            Case 1
                If Not ValidateSatelliteSerialKeyXtraUserControl1.IsValid Then
                    Throw New Exception("Se debe Validar la Licencia !")
                End If
            Case Else
        End Select
        Validate_Struct_Valida_Datos = True
    End Function

End Class
End Namespace
