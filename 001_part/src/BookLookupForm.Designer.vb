Imports LORVAVEX.EVRERA.Forms.Generic

Partial Class BookLookupForm
    'Herencia de formulario base
    Inherits FRM_EBook_Grl1

#Region "Codigo generado por el Diseñador de Windows Forms "

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Puede modificarse utilizando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    Friend WithEvents btnSeleccionar As System.Windows.Forms.Button
    Friend WithEvents lblBook As System.Windows.Forms.Label
    Friend WithEvents btnlBook As System.Windows.Forms.Button
    Friend WithEvents txtBook As System.Windows.Forms.TextBox
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BookLookupForm))
        Me.btnSeleccionar = New System.Windows.Forms.Button()
        Me.lblBook = New System.Windows.Forms.Label()
        Me.txtBook = New System.Windows.Forms.TextBox()
        Me.btnlBook = New System.Windows.Forms.Button()
        Me.grpAreaTrabajo.SuspendLayout()
        Me.grpBotones.SuspendLayout()
        CType(Me.StbpnlEstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StbpnlMensaje, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPantalla.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancelar
        '
        Me.btnCancelar.TabIndex = 1
        '
        'lblTitulo
        '
        Me.lblTitulo.Text = "Actualizar / Forzar Valor"
        '
        'grpAreaTrabajo
        '
        Me.grpAreaTrabajo.Controls.Add(Me.btnlBook)
        Me.grpAreaTrabajo.Controls.Add(Me.lblBook)
        Me.grpAreaTrabajo.Controls.Add(Me.txtBook)
        Me.grpAreaTrabajo.TabIndex = 0
        '
        'grpBotones
        '
        Me.grpBotones.Controls.Add(Me.btnSeleccionar)
        Me.grpBotones.TabIndex = 1
        Me.grpBotones.Controls.SetChildIndex(Me.btnCancelar, 0)
        Me.grpBotones.Controls.SetChildIndex(Me.btnSeleccionar, 0)
        '
        'StbpnlMensaje
        '
        Me.StbpnlMensaje.Width = 608
        '
        'btnSeleccionar
        '
        Me.btnSeleccionar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSeleccionar.Location = New System.Drawing.Point(536, 16)
        Me.btnSeleccionar.Name = "btnSeleccionar"
        Me.btnSeleccionar.Size = New System.Drawing.Size(104, 32)
        Me.btnSeleccionar.TabIndex = 0
        Me.btnSeleccionar.Text = "Buscar..."
        '
        'lblBook
        '
        Me.lblBook.AutoSize = True
        Me.lblBook.Location = New System.Drawing.Point(81, 48)
        Me.lblBook.Name = "lblBook"
        Me.lblBook.Size = New System.Drawing.Size(150, 14)
        Me.lblBook.TabIndex = 27
        Me.lblBook.Text = "Nombre del BOOK"
        '
        'txtBook
        '
        Me.txtBook.Location = New System.Drawing.Point(240, 48)
        Me.txtBook.MaxLength = 50
        Me.txtBook.Name = "txtBook"
        Me.txtBook.ReadOnly = True
        Me.txtBook.Size = New System.Drawing.Size(411, 20)
        Me.txtBook.TabIndex = 0
        '
        'btnlBook
        '
        Me.btnlBook.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnlBook.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnlBook.Image = CType(resources.GetObject("btnlBook.Image"), System.Drawing.Image)
        Me.btnlBook.Location = New System.Drawing.Point(702, 6)
        Me.btnlBook.Name = "btnlBook"
        Me.btnlBook.Size = New System.Drawing.Size(55, 48)
        Me.btnlBook.TabIndex = 28
        '
        'BookLookupForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(774, 544)
        Me.Name = "FRM_eBOOK_PROCESO_ActualizarValor"
        Me.Text = "Actualizar Valor del BOOK"
        Me.grpAreaTrabajo.ResumeLayout(False)
        Me.grpAreaTrabajo.PerformLayout()
        Me.grpBotones.ResumeLayout(False)
        CType(Me.StbpnlEstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StbpnlMensaje, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPantalla.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
