Namespace Forms.Generic
''' <summary>
''' Base window of the eBook dialogs: a title, a work area, a button bar with Cancel and a status
''' bar whose panel 0 shows the state and panel 1 the help message. The subclasses place their
''' controls in grpAreaTrabajo and grpBotones. bInicio is True until a subclass clears it on its
''' first activation; bContinua is the subclasses' re-entry guard and starts True.
''' </summary>
Public Class FRM_EBook_Grl1
    Inherits Form

    Protected bInicio As Boolean = True
    Protected bContinua As Boolean = True

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Protected Friend WithEvents lets subclasses add controls to these containers and handle
    ''' their events.
    ''' </summary>
    Protected Friend WithEvents pnlPantalla As Panel
    Protected Friend WithEvents lblTitulo As Label
    Protected Friend WithEvents grpAreaTrabajo As GroupBox
    Protected Friend WithEvents grpBotones As GroupBox
    Protected Friend WithEvents btnCancelar As Button
    Protected Friend WithEvents StaBar As StatusBar
    Protected Friend WithEvents StbpnlEstatus As StatusBarPanel
    Protected Friend WithEvents StbpnlMensaje As StatusBarPanel

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' components holds only designer-created components and may be Nothing.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub InitializeComponent()
        Me.pnlPantalla = New Panel
        Me.lblTitulo = New Label
        Me.grpAreaTrabajo = New GroupBox
        Me.grpBotones = New GroupBox
        Me.btnCancelar = New Button
        Me.StaBar = New StatusBar
        Me.StbpnlEstatus = New StatusBarPanel
        Me.StbpnlMensaje = New StatusBarPanel
        Me.pnlPantalla.SuspendLayout()
        Me.grpBotones.SuspendLayout()
        CType(Me.StbpnlEstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StbpnlMensaje, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitulo
        '
        Me.lblTitulo.BackColor = SystemColors.ActiveCaption
        Me.lblTitulo.Font = New Font("Tahoma", 12.0!, FontStyle.Bold)
        Me.lblTitulo.ForeColor = SystemColors.ActiveCaptionText
        Me.lblTitulo.Location = New Point(1, 1)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New Size(568, 30)
        Me.lblTitulo.TextAlign = ContentAlignment.MiddleCenter
        '
        'grpAreaTrabajo
        '
        Me.grpAreaTrabajo.Location = New Point(0, 32)
        Me.grpAreaTrabajo.Name = "grpAreaTrabajo"
        Me.grpAreaTrabajo.Size = New Size(570, 164)
        Me.grpAreaTrabajo.TabStop = False
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.btnCancelar.Font = New Font("Tahoma", 8.25!, FontStyle.Bold)
        Me.btnCancelar.Location = New Point(458, 16)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New Size(104, 32)
        Me.btnCancelar.TabIndex = 0
        Me.btnCancelar.Text = "&Cancelar"
        '
        'grpBotones
        '
        Me.grpBotones.Controls.Add(Me.btnCancelar)
        Me.grpBotones.Location = New Point(0, 196)
        Me.grpBotones.Name = "grpBotones"
        Me.grpBotones.Size = New Size(570, 56)
        Me.grpBotones.TabStop = False
        '
        'pnlPantalla
        '
        Me.pnlPantalla.Controls.Add(Me.lblTitulo)
        Me.pnlPantalla.Controls.Add(Me.grpAreaTrabajo)
        Me.pnlPantalla.Controls.Add(Me.grpBotones)
        Me.pnlPantalla.Location = New Point(7, 4)
        Me.pnlPantalla.Name = "pnlPantalla"
        Me.pnlPantalla.Size = New Size(570, 252)
        '
        'StbpnlEstatus
        '
        Me.StbpnlEstatus.AutoSize = StatusBarPanelAutoSize.Contents
        Me.StbpnlEstatus.Name = "StbpnlEstatus"
        Me.StbpnlEstatus.Text = "Listo"
        '
        'StbpnlMensaje
        '
        Me.StbpnlMensaje.AutoSize = StatusBarPanelAutoSize.Spring
        Me.StbpnlMensaje.Name = "StbpnlMensaje"
        '
        'StaBar
        '
        Me.StaBar.Location = New Point(0, 260)
        Me.StaBar.Name = "StaBar"
        Me.StaBar.Panels.AddRange(New StatusBarPanel() {Me.StbpnlEstatus, Me.StbpnlMensaje})
        Me.StaBar.ShowPanels = True
        Me.StaBar.Size = New Size(584, 24)
        '
        'FRM_EBook_Grl1
        '
        Me.AutoScaleBaseSize = New Size(5, 13)
        Me.ClientSize = New Size(584, 284)
        Me.Controls.Add(Me.pnlPantalla)
        Me.Controls.Add(Me.StaBar)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FRM_EBook_Grl1"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.pnlPantalla.ResumeLayout(False)
        Me.grpBotones.ResumeLayout(False)
        CType(Me.StbpnlEstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StbpnlMensaje, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Cancel closes the window; a dialog returns DialogResult.Cancel.
    ''' </summary>
    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancelar.Click
        ' On a modal dialog, setting DialogResult already closes it. Close is still needed when
        ' the window was opened with Show, where DialogResult alone does not close it.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace
