Imports LORVAVEX.EVRERA.Forms.Generic

Partial Class BookComparisonForm
    Inherits FRM_EBook_Grl1

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SearchButton As Button
    Friend WithEvents FirstBookLabel As Label
    Friend WithEvents FirstBookTextBox As TextBox
    Friend WithEvents SecondBookLabel As Label
    Friend WithEvents SecondBookTextBox As TextBox
    Friend WithEvents ResultsGrid As DataGrid

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms. 
    'No lo modifique mediante el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SearchButton = New System.Windows.Forms.Button()
        Me.FirstBookLabel = New System.Windows.Forms.Label()
        Me.FirstBookTextBox = New System.Windows.Forms.TextBox()
        Me.SecondBookLabel = New System.Windows.Forms.Label()
        Me.SecondBookTextBox = New System.Windows.Forms.TextBox()
        Me.ResultsGrid = New System.Windows.Forms.DataGrid()
        Me.grpBotones.SuspendLayout()
        Me.pnlPantalla.SuspendLayout()
        Me.grpAreaTrabajo.SuspendLayout()
        CType(Me.StbpnlMensaje, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StbpnlEstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpBotones
        '
        Me.grpBotones.Controls.Add(Me.SearchButton)
        Me.grpBotones.Name = "grpBotones"
        Me.grpBotones.Controls.SetChildIndex(Me.SearchButton, 0)
        Me.grpBotones.Controls.SetChildIndex(Me.btnCancelar, 0)
        '
        'pnlPantalla
        '
        Me.pnlPantalla.Name = "pnlPantalla"
        '
        'StaBar
        '
        Me.StaBar.Name = "StaBar"
        '
        'grpAreaTrabajo
        '
        Me.grpAreaTrabajo.Controls.Add(Me.ResultsGrid)
        Me.grpAreaTrabajo.Controls.Add(Me.SecondBookLabel)
        Me.grpAreaTrabajo.Controls.Add(Me.SecondBookTextBox)
        Me.grpAreaTrabajo.Controls.Add(Me.FirstBookLabel)
        Me.grpAreaTrabajo.Controls.Add(Me.FirstBookTextBox)
        Me.grpAreaTrabajo.Name = "grpAreaTrabajo"
        Me.grpAreaTrabajo.TabIndex = 0
        '
        'lblTitulo
        '
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Text = "MIGRACIÓN DE DATOS"
        '
        'btnCancelar
        '
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.TabIndex = 1
        '
        'btnOk
        '
        Me.SearchButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchButton.Location = New System.Drawing.Point(536, 16)
        Me.SearchButton.Name = "btnOk"
        Me.SearchButton.Size = New System.Drawing.Size(104, 32)
        Me.SearchButton.TabIndex = 0
        Me.SearchButton.Text = "Ok"
        '
        'lblOpOrigen
        '
        Me.FirstBookLabel.AutoSize = True
        Me.FirstBookLabel.Location = New System.Drawing.Point(81, 42)
        Me.FirstBookLabel.Name = "lblOpOrigen"
        Me.FirstBookLabel.Size = New System.Drawing.Size(185, 16)
        Me.FirstBookLabel.TabIndex = 25
        Me.FirstBookLabel.Text = "Libro de Actividades Origen:"
        '
        'txtOpOrigen
        '
        Me.FirstBookTextBox.Location = New System.Drawing.Point(269, 40)
        Me.FirstBookTextBox.MaxLength = 50
        Me.FirstBookTextBox.Name = "txtOpOrigen"
        Me.FirstBookTextBox.ReadOnly = True
        Me.FirstBookTextBox.Size = New System.Drawing.Size(411, 20)
        Me.FirstBookTextBox.TabIndex = 24
        Me.FirstBookTextBox.Text = ""
        '
        'lblOpDestino
        '
        Me.SecondBookLabel.AutoSize = True
        Me.SecondBookLabel.Location = New System.Drawing.Point(123, 76)
        Me.SecondBookLabel.Name = "lblOpDestino"
        Me.SecondBookLabel.Size = New System.Drawing.Size(143, 16)
        Me.SecondBookLabel.TabIndex = 27
        Me.SecondBookLabel.Text = "Libro de Actividades a Migrar (Destino):"
        '
        'txtOpDestino
        '
        Me.SecondBookTextBox.Location = New System.Drawing.Point(269, 74)
        Me.SecondBookTextBox.MaxLength = 50
        Me.SecondBookTextBox.Name = "txtOpDestino"
        Me.SecondBookTextBox.ReadOnly = True
        Me.SecondBookTextBox.Size = New System.Drawing.Size(411, 20)
        Me.SecondBookTextBox.TabIndex = 26
        Me.SecondBookTextBox.Text = ""
        '
        'dtgActividadesOrigen
        '
        Me.ResultsGrid.DataMember = ""
        Me.ResultsGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.ResultsGrid.Location = New System.Drawing.Point(12, 106)
        Me.ResultsGrid.Name = "dtgActividadesOrigen"
        Me.ResultsGrid.ReadOnly = True
        Me.ResultsGrid.Size = New System.Drawing.Size(740, 312)
        Me.ResultsGrid.TabIndex = 28
        Me.ResultsGrid.Visible = False
        '
        'OPMIG
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(774, 544)
        Me.Name = "OPMIG"
        Me.Text = "CONTROL DE ACTIVIDADES"
        Me.grpBotones.ResumeLayout(False)
        Me.pnlPantalla.ResumeLayout(False)
        Me.grpAreaTrabajo.ResumeLayout(False)
        CType(Me.StbpnlMensaje, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StbpnlEstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResultsGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
