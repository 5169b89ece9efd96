Partial Class SectionSearchForm
    Inherits LORVAVEX.EVRERA.Forms.Generic.FRM_EBook_Grl1

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CodeLabel As System.Windows.Forms.Label
    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents SearchButton As System.Windows.Forms.Button
    Friend Shadows WithEvents AcceptButton As System.Windows.Forms.Button
    Public WithEvents CodeTextBox As System.Windows.Forms.TextBox
    Public WithEvents NameTextBox As System.Windows.Forms.TextBox

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SectionSearchForm))

        Me.CodeLabel = New System.Windows.Forms.Label
        Me.CodeTextBox = New System.Windows.Forms.TextBox
        Me.NameLabel = New System.Windows.Forms.Label
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.SearchButton = New System.Windows.Forms.Button
        Me.AcceptButton = New System.Windows.Forms.Button
        Me.grpAreaTrabajo.SuspendLayout()
        Me.grpBotones.SuspendLayout()
        CType(Me.StbpnlEstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StbpnlMensaje, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPantalla.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancelar
        '
        Me.btnCancelar.Location = New System.Drawing.Point(458, 16)
        Me.btnCancelar.Name = "btnCancelar"
        '
        'grpAreaTrabajo
        '
        Me.grpAreaTrabajo.Controls.Add(Me.SearchButton)
        Me.grpAreaTrabajo.Controls.Add(Me.NameTextBox)
        Me.grpAreaTrabajo.Controls.Add(Me.NameLabel)
        Me.grpAreaTrabajo.Controls.Add(Me.CodeTextBox)
        Me.grpAreaTrabajo.Controls.Add(Me.CodeLabel)
        Me.grpAreaTrabajo.Name = "grpAreaTrabajo"
        Me.grpAreaTrabajo.Size = New System.Drawing.Size(570, 164)
        '
        'StaBar
        '
        Me.StaBar.Location = New System.Drawing.Point(0, 260)
        Me.StaBar.Name = "StaBar"
        Me.StaBar.Size = New System.Drawing.Size(584, 24)
        '
        'grpBotones
        '
        Me.grpBotones.Controls.Add(Me.AcceptButton)
        Me.grpBotones.Location = New System.Drawing.Point(0, 196)
        Me.grpBotones.Name = "grpBotones"
        Me.grpBotones.Size = New System.Drawing.Size(570, 56)
        Me.grpBotones.Controls.SetChildIndex(Me.AcceptButton, 0)
        Me.grpBotones.Controls.SetChildIndex(Me.btnCancelar, 0)
        '
        'lblTitulo
        '
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(568, 30)
        Me.lblTitulo.Text = "Etiquetas"
        '
        'StbpnlMensaje
        '
        Me.StbpnlMensaje.Width = 418
        '
        'pnlPantalla
        '
        Me.pnlPantalla.Name = "pnlPantalla"
        Me.pnlPantalla.Size = New System.Drawing.Size(570, 252)
        '
        'CodeLabel
        '
        Me.CodeLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CodeLabel.Location = New System.Drawing.Point(48, 40)
        Me.CodeLabel.Name = "ralDb"
        Me.CodeLabel.Size = New System.Drawing.Size(72, 16)
        Me.CodeLabel.TabIndex = 0
        Me.CodeLabel.Text = "Descripcion:"
        '
        'CodeTextBox
        '
        Me.CodeTextBox.Location = New System.Drawing.Point(144, 40)
        Me.CodeTextBox.Name = "ralDf"
        Me.CodeTextBox.ReadOnly = True
        Me.CodeTextBox.Size = New System.Drawing.Size(344, 20)
        Me.CodeTextBox.TabIndex = 1
        Me.CodeTextBox.Text = ""
        '
        'NameLabel
        '
        Me.NameLabel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NameLabel.Location = New System.Drawing.Point(48, 72)
        Me.NameLabel.Name = "c"
        Me.NameLabel.Size = New System.Drawing.Size(88, 16)
        Me.NameLabel.TabIndex = 2
        Me.NameLabel.Text = "Colores:"
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(144, 72)
        Me.NameTextBox.Name = "ralDg"
        Me.NameTextBox.Size = New System.Drawing.Size(344, 20)
        Me.NameTextBox.TabIndex = 3
        Me.NameTextBox.Text = ""
        '
        'SearchButton
        '
        Me.SearchButton.Image = CType(resources.GetObject("d.Image"), System.Drawing.Image)
        Me.SearchButton.Location = New System.Drawing.Point(496, 32)
        Me.SearchButton.Name = "d"
        Me.SearchButton.Size = New System.Drawing.Size(40, 32)
        Me.SearchButton.TabIndex = 4
        '
        'AcceptButton
        '
        Me.AcceptButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AcceptButton.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AcceptButton.Image = CType(resources.GetObject("e.Image"), System.Drawing.Image)
        Me.AcceptButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.AcceptButton.Location = New System.Drawing.Point(344, 16)
        Me.AcceptButton.Name = "e"
        Me.AcceptButton.Size = New System.Drawing.Size(104, 32)
        Me.AcceptButton.TabIndex = 1
        Me.AcceptButton.Text = "&Guardar"
        '
        'FRM_EBook_Grl1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(584, 284)
        Me.Name = "FRM_EBook_Grl1"
        Me.grpAreaTrabajo.ResumeLayout(False)
        Me.grpBotones.ResumeLayout(False)
        CType(Me.StbpnlEstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StbpnlMensaje, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPantalla.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
