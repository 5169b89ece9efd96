Partial Public NotInheritable Class HeaderPageEditor
	Inherits LORVAVEX.EVRERA.Forms.Generic.FRM_EBook_Grl1

#Region 	"Codigo generado por el Diseñador de Windows Forms "

    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    'Control reemplaza a Dispose para limpiar la lista de componentes.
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

    Friend WithEvents PropertGrd As System.Windows.Forms.PropertyGrid

	Friend WithEvents grdBuscar As System.Windows.Forms.DataGrid

	Friend WithEvents dsGrdBuscar As System.Data.DataSet
	Public WithEvents tbGrdCuentas As System.Data.DataTable
	Friend WithEvents dvGrdBuscar As System.Data.DataView
	Friend WithEvents tsGrdBuscar As System.Windows.Forms.DataGridTableStyle
	Friend WithEvents tbcColumnId As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents tbcColumnOrden As System.Windows.Forms.DataGridTextBoxColumn
	Friend WithEvents tbcColumnDescripcion As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents btnAgregarElem As System.Windows.Forms.Button
    Friend WithEvents btnRecuperar As System.Windows.Forms.Button
    Friend WithEvents btnBorrarElem As System.Windows.Forms.Button
	Friend WithEvents colCodigo As System.Data.DataColumn
	Friend WithEvents colDescripcion As System.Data.DataColumn
    Friend WithEvents colId As System.Data.DataColumn
    Friend WithEvents colOrder As System.Data.DataColumn
    Friend WithEvents PnlControls As System.Windows.Forms.Panel
	Friend WithEvents btnUpTabPage As System.Windows.Forms.Button
    Friend WithEvents btnDonwTabPage As System.Windows.Forms.Button

    'NOTA: el Diseñador de Windows Forms requiere el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms. 
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HeaderPageEditor))
        Me.grdBuscar = New System.Windows.Forms.DataGrid()
        Me.dvGrdBuscar = New System.Data.DataView()
        Me.tbGrdCuentas = New System.Data.DataTable()
        Me.colCodigo = New System.Data.DataColumn()
        Me.colDescripcion = New System.Data.DataColumn()
        Me.colId = New System.Data.DataColumn()
        Me.colOrder = New System.Data.DataColumn()
        Me.tsGrdBuscar = New System.Windows.Forms.DataGridTableStyle()
        Me.tbcColumnId = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.tbcColumnOrden = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.tbcColumnDescripcion = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.PropertGrd = New System.Windows.Forms.PropertyGrid()
        Me.dsGrdBuscar = New System.Data.DataSet()
        Me.btnAgregarElem = New System.Windows.Forms.Button()
        Me.btnRecuperar = New System.Windows.Forms.Button()
        Me.btnBorrarElem = New System.Windows.Forms.Button()
        Me.PnlControls = New System.Windows.Forms.Panel()
        Me.btnUpTabPage = New System.Windows.Forms.Button()
        Me.btnDonwTabPage = New System.Windows.Forms.Button()
        Me.grpAreaTrabajo.SuspendLayout()
        Me.grpBotones.SuspendLayout()
        CType(Me.StbpnlEstatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StbpnlMensaje, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPantalla.SuspendLayout()
        CType(Me.grdBuscar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dvGrdBuscar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbGrdCuentas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dsGrdBuscar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitulo
        '
        Me.lblTitulo.Text = "Gestión de Plantillas"
        '
        'grpAreaTrabajo
        '
        Me.grpAreaTrabajo.Controls.Add(Me.PnlControls)
        Me.grpAreaTrabajo.Controls.Add(Me.btnBorrarElem)
        Me.grpAreaTrabajo.Controls.Add(Me.btnAgregarElem)
        Me.grpAreaTrabajo.Controls.Add(Me.PropertGrd)
        Me.grpAreaTrabajo.Controls.Add(Me.grdBuscar)
        '
        'grpBotones
        '
        Me.grpBotones.Controls.Add(Me.btnRecuperar)
        Me.grpBotones.Controls.SetChildIndex(Me.btnRecuperar, 0)
        Me.grpBotones.Controls.SetChildIndex(Me.btnCancelar, 0)
        '
        'StbpnlMensaje
        '
        Me.StbpnlMensaje.Width = 607
        '
        'grdBuscar
        '
        Me.grdBuscar.AllowNavigation = False
        Me.grdBuscar.AllowSorting = False
        Me.grdBuscar.CaptionVisible = False
        Me.grdBuscar.DataMember = ""
        Me.grdBuscar.DataSource = Me.dvGrdBuscar
        Me.grdBuscar.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdBuscar.Location = New System.Drawing.Point(8, 16)
        Me.grdBuscar.Name = "grdBuscar"
        Me.grdBuscar.ReadOnly = True
        Me.grdBuscar.Size = New System.Drawing.Size(320, 360)
        Me.grdBuscar.TabIndex = 0
        Me.grdBuscar.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.tsGrdBuscar})
        '
        'dvGrdBuscar
        '
        Me.dvGrdBuscar.AllowDelete = False
        Me.dvGrdBuscar.AllowEdit = False
        Me.dvGrdBuscar.AllowNew = False
        Me.dvGrdBuscar.RowFilter = ""
        Me.dvGrdBuscar.Sort = "Orden"
        Me.dvGrdBuscar.Table = Me.tbGrdCuentas
        '
        'tbGrdCuentas
        '
        Me.tbGrdCuentas.Columns.AddRange(New System.Data.DataColumn() {Me.colCodigo, Me.colDescripcion, Me.colId, Me.colOrder})
        Me.tbGrdCuentas.TableName = "Encabezado"
        '
        'colCodigo
        '
        Me.colCodigo.ColumnName = "Id"
        Me.colCodigo.DataType = GetType(Integer)
        '
        'colDescripcion
        '
        Me.colDescripcion.ColumnName = "Nombre"
        '
        'colId
        '
        Me.colId.ColumnName = "Descripcion"
        '
        'colOrder
        '
        Me.colOrder.ColumnName = "Orden"
        Me.colOrder.DataType = GetType(Integer)
        '
        'tsGrdBuscar
        '
        Me.tsGrdBuscar.AllowSorting = False
        Me.tsGrdBuscar.DataGrid = Me.grdBuscar
        Me.tsGrdBuscar.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.tbcColumnId, Me.tbcColumnOrden, Me.tbcColumnDescripcion})
        Me.tsGrdBuscar.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.tsGrdBuscar.MappingName = "Encabezado"
        '
        'tbcColumnId
        '
        Me.tbcColumnId.Format = ""
        Me.tbcColumnId.FormatInfo = Nothing
        Me.tbcColumnId.HeaderText = "Id Elemento"
        Me.tbcColumnId.MappingName = "Id"
        Me.tbcColumnId.Width = 0
        '
        'tbcColumnOrden
        '
        Me.tbcColumnOrden.Format = ""
        Me.tbcColumnOrden.FormatInfo = Nothing
        Me.tbcColumnOrden.HeaderText = "Orden"
        Me.tbcColumnOrden.MappingName = "Orden"
        Me.tbcColumnOrden.Width = 30
        '
        'tbcColumnDescripcion
        '
        Me.tbcColumnDescripcion.Format = ""
        Me.tbcColumnDescripcion.FormatInfo = Nothing
        Me.tbcColumnDescripcion.HeaderText = "Descripción"
        Me.tbcColumnDescripcion.MappingName = "Nombre"
        Me.tbcColumnDescripcion.Width = 250
        '
        'PropertGrd
        '
        Me.PropertGrd.LineColor = System.Drawing.SystemColors.ScrollBar
        Me.PropertGrd.Location = New System.Drawing.Point(384, 16)
        Me.PropertGrd.Name = "PropertGrd"
        Me.PropertGrd.Size = New System.Drawing.Size(368, 400)
        Me.PropertGrd.TabIndex = 1
        '
        'dsGrdBuscar
        '
        Me.dsGrdBuscar.DataSetName = "Catalogs"
        Me.dsGrdBuscar.Locale = New System.Globalization.CultureInfo("es-CO")
        Me.dsGrdBuscar.Tables.AddRange(New System.Data.DataTable() {Me.tbGrdCuentas})
        '
        'btnAgregarElem
        '
        Me.btnAgregarElem.Image = CType(resources.GetObject("btnAgregarElem.Image"), System.Drawing.Image)
        Me.btnAgregarElem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAgregarElem.Location = New System.Drawing.Point(40, 384)
        Me.btnAgregarElem.Name = "btnAgregarElem"
        Me.btnAgregarElem.Size = New System.Drawing.Size(104, 32)
        Me.btnAgregarElem.TabIndex = 2
        Me.btnAgregarElem.Text = "Agregar TAB"
        '
        'btnRecuperar
        '
        Me.btnRecuperar.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnRecuperar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRecuperar.Image = CType(resources.GetObject("btnRecuperar.Image"), System.Drawing.Image)
        Me.btnRecuperar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRecuperar.Location = New System.Drawing.Point(536, 16)
        Me.btnRecuperar.Name = "btnRecuperar"
        Me.btnRecuperar.Size = New System.Drawing.Size(104, 32)
        Me.btnRecuperar.TabIndex = 1
        Me.btnRecuperar.Text = "Cancelar"
        '
        'btnBorrarElem
        '
        Me.btnBorrarElem.Image = CType(resources.GetObject("btnBorrarElem.Image"), System.Drawing.Image)
        Me.btnBorrarElem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBorrarElem.Location = New System.Drawing.Point(152, 384)
        Me.btnBorrarElem.Name = "btnBorrarElem"
        Me.btnBorrarElem.Size = New System.Drawing.Size(104, 32)
        Me.btnBorrarElem.TabIndex = 3
        Me.btnBorrarElem.Text = "Borrar TAB"
        '
        'PnlControls
        '
        Me.PnlControls.Controls.Add(Me.btnUpTabPage)
        Me.PnlControls.Controls.Add(Me.btnDonwTabPage)
        Me.PnlControls.Location = New System.Drawing.Point(328, 8)
        Me.PnlControls.Name = "PnlControls"
        Me.PnlControls.Size = New System.Drawing.Size(56, 416)
        Me.PnlControls.TabIndex = 4
        '
        'btnUpTabPage
        '
        Me.btnUpTabPage.Image = CType(resources.GetObject("btnUpTabPage.Image"), System.Drawing.Image)
        Me.btnUpTabPage.Location = New System.Drawing.Point(8, 8)
        Me.btnUpTabPage.Name = "btnUpTabPage"
        Me.btnUpTabPage.Size = New System.Drawing.Size(40, 40)
        Me.btnUpTabPage.TabIndex = 3
        '
        'btnDonwTabPage
        '
        Me.btnDonwTabPage.Image = CType(resources.GetObject("btnDonwTabPage.Image"), System.Drawing.Image)
        Me.btnDonwTabPage.Location = New System.Drawing.Point(8, 56)
        Me.btnDonwTabPage.Name = "btnDonwTabPage"
        Me.btnDonwTabPage.Size = New System.Drawing.Size(40, 40)
        Me.btnDonwTabPage.TabIndex = 2
        '
        'HeaderPageEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(774, 544)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "HeaderPageEditor"
        Me.grpAreaTrabajo.ResumeLayout(False)
        Me.grpBotones.ResumeLayout(False)
        CType(Me.StbpnlEstatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StbpnlMensaje, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPantalla.ResumeLayout(False)
        CType(Me.grdBuscar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dvGrdBuscar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbGrdCuentas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dsGrdBuscar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


#End Region

End Class
