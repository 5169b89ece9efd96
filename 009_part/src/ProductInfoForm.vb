' Builds a scrolling list of cards, one per satellite product entry, and reports whether the user
' went ahead with installation. The caller must pass the list through SetSatellites before the
' form loads, because the Load handler iterates it to build the cards. The caller also decides
' through SetIsValid whether installing is allowed. Install, Cancel and the closing handler
' coordinate through _result, _hasChanges and _isValid, and Install is the only handler here that
' sets HasChanges to True.
Imports DevExpress.XtraEditors
Imports LORVAVEX.MINETRA.CoreFoundation.eBook.EntityObjects.InternalBooks

Public NotInheritable Class ProductInfoForm

#Region "  Propiedades de miembros "

    ''' <summary>
    ''' Supplied by the caller and enumerated in Load with no Nothing check, so it has to be set
    ''' before the form is shown.
    ''' </summary>
    Private _satellites As List(Of CLS_ProductoSatelliteInfo)
    ''' <summary>
    ''' After the form closes this is True only if Install was accepted, or if the caller set it and
    ''' no later step cleared it; Cancel and a confirmed close both reset it.
    ''' </summary>
    Private _hasChanges As Boolean
    ''' <summary>
    ''' Gates both Install and the closing prompt. Only the constructor and outside callers, through
    ''' SetIsValid, change it.
    ''' </summary>
    Private _isValid As Boolean
    ''' <summary>
    ''' Stays No until Install succeeds, which lets FormClosing tell an Install-driven close apart
    ''' from any other close.
    ''' </summary>
    Private _result As DialogResult = DialogResult.No

#End Region

#Region "  Propiedades públicas "

    Public Function GetSatellites() As List(Of CLS_ProductoSatelliteInfo)
        Return Me._satellites
    End Function

    Public Sub SetSatellites(ByVal value As List(Of CLS_ProductoSatelliteInfo))
        Me._satellites = value
    End Sub

    Public Function HasChanges() As Boolean
        Return Me._hasChanges
    End Function

    Public Sub SetHasChanges(ByVal value As Boolean)
        Me._hasChanges = value
    End Sub

    Public Function IsValid() As Boolean
        Return Me._isValid
    End Function

    Public Sub SetIsValid(ByVal value As Boolean)
        Me._isValid = value
    End Sub

#End Region

#Region "  Constructores y finalizadores "

    ''' <summary>
    ''' Both flags start False, so Install refuses and closing never prompts until the caller calls
    ''' SetIsValid(True).
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.SetHasChanges(False)
        Me.SetIsValid(False)
        InitializeComponent()
    End Sub

#End Region

#Region "  Métodos Públicos "

#End Region

#Region "  Métodos privados "

#End Region

#Region "  Manejadores de eventos "

    Private Sub ProductInfoForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.Text = "Consola de actualizaciones y actualizadores disponibles"
        Me.pnlContent.AutoScroll = True
        ' posY starts at 3 and grows by 74 for each card (69 pixels of height plus a 5 pixel gap),
        ' giving rows at 3, 77, 151 and so on. AutoScroll lets those rows run past the panel's
        ' visible height.
        Dim posY As Object = 3
        For Each espache As CLS_ProductoSatelliteInfo In Me.GetSatellites()
            Dim base As New Panel()
            base.Size = New Size(388, 69)
            base.Location = New Point(3, CInt(posY))
            base.Padding = New Padding(2)
            ' TipoInstalacion 1 selects the reddish frame, the pale red label backgrounds and the
            ' "Fuente" tag. Any other value gets the blue scheme and the "Actualización" tag.
            If espache.TipoInstalacion = 1 Then
                base.BackColor = Color.FromArgb(255, 111, 111)
            Else
                base.BackColor = Color.FromArgb(64, 120, 254)
            End If
            base.AccessibleName = "IconProcnasaBase"
            Dim p As New Label
            If espache.TipoInstalacion = 1 Then
                p.BackColor = Color.FromArgb(245, 231, 231)
            Else
                p.BackColor = Color.FromArgb(231, 242, 245)
            End If
            ' With 2 pixels of padding, p sits at (2,2) with size 384 by 65, so the panel's own
            ' colour shows only as a thin frame around the card.
            p.Location = New Point(base.Padding.Left, base.Padding.Top)
            p.Size = New Size(base.Width - base.Padding.Horizontal, base.Height - base.Padding.Vertical)
            Dim d0 As New Label
            d0.Size = New Size(100, 13)
            d0.Location = New Point(66, 20)
            If espache.TipoInstalacion = 1 Then
                d0.BackColor = Color.FromArgb(245, 231, 231)
            Else
                d0.BackColor = Color.FromArgb(231, 242, 245)
            End If
            d0.ForeColor = Color.FromArgb(64, 64, 64)
            d0.Text = espache.Name
            d0.TextAlign = ContentAlignment.MiddleLeft
            d0.Font = New Font(d0.Font.Name, 9, FontStyle.Bold)
            Dim d1 As New Label
            d1.Size = New Size(70, 13)
            d1.Location = New Point(220, 22)
            If espache.TipoInstalacion = 1 Then
                d1.BackColor = Color.FromArgb(245, 231, 231)
            Else
                d1.BackColor = Color.FromArgb(231, 242, 245)
            End If
            d1.ForeColor = Color.FromArgb(64, 64, 64)
            d1.Text = "Versión " & espache.Version
            d1.TextAlign = ContentAlignment.MiddleCenter
            d1.Font = New Font(d1.Font.Name, 6.5, FontStyle.Bold)
            Dim d2 As New Label
            d2.Size = New Size(50, 12)
            d2.Location = New Point(333, 2)
            If espache.TipoInstalacion = 1 Then
                d2.BackColor = Color.FromArgb(245, 231, 231)
            Else
                d2.BackColor = Color.FromArgb(231, 242, 245)
            End If
            d2.ForeColor = Color.FromArgb(51, 63, 80)
            If espache.TipoInstalacion = 1 Then
                d2.Text = "Fuente"
            Else
                d2.Text = "Actualización"
            End If
            d2.TextAlign = ContentAlignment.MiddleRight
            d2.Font = New Font(d1.Font.Name, 6.5)
            Dim d4 As New Label
            d4.Size = New Size(100, 12)
            d4.Location = New Point(66, 40)
            If espache.TipoInstalacion = 1 Then
                d4.BackColor = Color.FromArgb(245, 231, 231)
            Else
                d4.BackColor = Color.FromArgb(231, 242, 245)
            End If
            d4.ForeColor = Color.FromArgb(67, 68, 70)
            d4.Text = "Ver boletín"
            d4.TextAlign = ContentAlignment.MiddleLeft
            d4.Font = New Font(d0.Font.Name, 7)
            Dim d3 As New LinkLabel
            d3.AutoSize = True
            d3.Location = New Point(66, 52)
            If espache.TipoInstalacion = 1 Then
                d3.BackColor = Color.FromArgb(245, 231, 231)
            Else
                d3.BackColor = Color.FromArgb(231, 242, 245)
            End If
            d3.Text = "Ver boletín"
            ' The link target is the bulletin address; when that address is Nothing, the link span
            ' is given a length of 1 instead.
            d3.Links.Add(0, If(espache.URLBoletin Is Nothing, 1, espache.URLBoletin.Length), espache.URLBoletin)
            d3.TextAlign = ContentAlignment.MiddleLeft
            d3.Font = New Font(d0.Font.Name, 6.5)
            ' The click handler is attached only for a non-empty address, and it hands that
            ' address to Process.Start.
            If Not espache.URLBoletin Is Nothing AndAlso espache.URLBoletin <> String.Empty Then
                AddHandler d3.Click, Sub()
                                         Dim r As Process = Process.Start(espache.URLBoletin)
                                     End Sub
            End If
            Me.pnlContent.Controls.Add(base)
            base.Controls.Add(d0)
            base.Controls.Add(d1)
            base.Controls.Add(d2)
            base.Controls.Add(d4)
            base.Controls.Add(d3)
            ' Icon holds Base64-encoded image data. It is decoded through a MemoryStream and shown
            ' stretched in a white 59 by 58 box at the left, clear of the labels that start at x
            ' 66.
            If Not String.IsNullOrEmpty(espache.Icon) Then
                Dim f0 As Image = System.Drawing.Image.FromStream(New System.IO.MemoryStream(Convert.FromBase64String(espache.Icon)))
                Dim d6 As New PictureBox
                d6.Location = New Point(5, 5)
                d6.Size = New Size(59, 58)
                d6.SizeMode = PictureBoxSizeMode.StretchImage
                d6.Image = f0
                d6.BackColor = Color.FromArgb(255, 255, 255)
                base.Controls.Add(d6)
            End If
            ' p is added last, so it sits at the back of the z-order and every label and picture
            ' appears in front of it.
            base.Controls.Add(p)
            posY = posY + 74
        Next
        Me.pnlContent.Select()
    End Sub

    Private Sub btnInstall_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInstall.Click
        If Me.IsValid() Then
            Me.SetHasChanges(True)
            ' Setting DialogResult closes a modal form and runs FormClosing. There _result Yes
            ' routes to the else branch, and because HasChanges is True the OK result is left
            ' alone.
            Me._result = DialogResult.Yes
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MessageBox.Show("Debe seleccionar primero uno de los botones de instalación disponibles.", "Consola de actualizaciones y actualizadores disponibles", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' HasChanges is cleared before Close, so a close that does not prompt ends with OK and
        ' HasChanges False.
        Me.SetHasChanges(False)
        Me.Close()
    End Sub

    Private Sub ProductInfoForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The prompt appears only for closes not caused by Install while installing is enabled.
        ' Answering No cancels the close; answering Yes closes with OK and no changes.
        If Me._result = DialogResult.No AndAlso Me.IsValid() Then
            If MessageBox.Show("¿Desea cancelar la instalación de la actualización?", "eBook", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.No Then
                e.Cancel = True
            Else
                Me.SetHasChanges(False)
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Else
            ' A close without a prompt sets the result to OK only when nothing was accepted;
            ' otherwise it keeps whatever result is already set.
            If Not Me.HasChanges() Then
                Me.SetHasChanges(False)
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub

#End Region

End Class
