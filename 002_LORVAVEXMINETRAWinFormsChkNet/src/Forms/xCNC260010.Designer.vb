Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xCNC260010
    Inherits eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ProjectsGridControl = New DevExpress.XtraGrid.GridControl()
        Me.ProjectsGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ProjectsGridViewId = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ProjectsGridViewConfigurationName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ProjectsGridViewPasswordServer = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UsersSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.UsersGridControl = New DevExpress.XtraGrid.GridControl()
        Me.UsersGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.UsersGridViewInitials = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UsersGridViewName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UsersGridViewLogin = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.UsersGridViewBloqueado = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.BlockSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.UnblockSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        Me.CloseSimpleButton = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProjectsGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProjectsGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UsersGridControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UsersGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Size = New System.Drawing.Size(660, 49)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.ProjectsGridControl)
        Me.ClientPanel.Controls.Add(Me.UsersSimpleButton)
        Me.ClientPanel.Controls.Add(Me.UsersGridControl)
        Me.ClientPanel.Controls.Add(Me.BlockSimpleButton)
        Me.ClientPanel.Controls.Add(Me.UnblockSimpleButton)
        Me.ClientPanel.Controls.Add(Me.CloseSimpleButton)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 49)
        Me.ClientPanel.Size = New System.Drawing.Size(660, 450)
        '
        'ProjectsGridControl
        '
        Me.ProjectsGridControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProjectsGridControl.Location = New System.Drawing.Point(6, 6)
        Me.ProjectsGridControl.MainView = Me.ProjectsGridView
        Me.ProjectsGridControl.Name = "ProjectsGridControl"
        Me.ProjectsGridControl.Size = New System.Drawing.Size(536, 160)
        Me.ProjectsGridControl.TabIndex = 0
        Me.ProjectsGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.ProjectsGridView})
        '
        'ProjectsGridView
        '
        Me.ProjectsGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.ProjectsGridViewId, Me.ProjectsGridViewConfigurationName, Me.ProjectsGridViewPasswordServer})
        Me.ProjectsGridView.GridControl = Me.ProjectsGridControl
        Me.ProjectsGridView.Name = "ProjectsGridView"
        Me.ProjectsGridView.OptionsBehavior.Editable = False
        Me.ProjectsGridView.OptionsView.ShowGroupPanel = False
        '
        'ProjectsGridViewId
        '
        Me.ProjectsGridViewId.Caption = "Proyecto"
        Me.ProjectsGridViewId.FieldName = "Id"
        Me.ProjectsGridViewId.Name = "ProjectsGridViewId"
        Me.ProjectsGridViewId.Visible = True
        Me.ProjectsGridViewId.VisibleIndex = 0
        '
        'ProjectsGridViewConfigurationName
        '
        Me.ProjectsGridViewConfigurationName.Caption = "Nombre"
        Me.ProjectsGridViewConfigurationName.FieldName = "ConfigurationName"
        Me.ProjectsGridViewConfigurationName.Name = "ProjectsGridViewConfigurationName"
        Me.ProjectsGridViewConfigurationName.Visible = True
        Me.ProjectsGridViewConfigurationName.VisibleIndex = 1
        '
        'ProjectsGridViewPasswordServer
        '
        Me.ProjectsGridViewPasswordServer.Caption = "Servidor"
        Me.ProjectsGridViewPasswordServer.FieldName = "PasswordServer"
        Me.ProjectsGridViewPasswordServer.Name = "ProjectsGridViewPasswordServer"
        Me.ProjectsGridViewPasswordServer.Visible = True
        Me.ProjectsGridViewPasswordServer.VisibleIndex = 2
        '
        'UsersSimpleButton
        '
        Me.UsersSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsersSimpleButton.Image = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.Resources.Resources.Refresh
        Me.UsersSimpleButton.Location = New System.Drawing.Point(548, 6)
        Me.UsersSimpleButton.Name = "UsersSimpleButton"
        Me.UsersSimpleButton.Size = New System.Drawing.Size(100, 23)
        Me.UsersSimpleButton.TabIndex = 1
        Me.UsersSimpleButton.Text = "Ver Usuarios"
        '
        'UsersGridControl
        '
        Me.UsersGridControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UsersGridControl.Location = New System.Drawing.Point(6, 172)
        Me.UsersGridControl.MainView = Me.UsersGridView
        Me.UsersGridControl.Name = "UsersGridControl"
        Me.UsersGridControl.Size = New System.Drawing.Size(536, 240)
        Me.UsersGridControl.TabIndex = 2
        Me.UsersGridControl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.UsersGridView})
        '
        'UsersGridView
        '
        Me.UsersGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.UsersGridViewInitials, Me.UsersGridViewName, Me.UsersGridViewLogin, Me.UsersGridViewBloqueado})
        Me.UsersGridView.GridControl = Me.UsersGridControl
        Me.UsersGridView.Name = "UsersGridView"
        Me.UsersGridView.OptionsBehavior.Editable = False
        Me.UsersGridView.OptionsView.ShowGroupPanel = False
        '
        'UsersGridViewInitials
        '
        Me.UsersGridViewInitials.Caption = "Iniciales"
        Me.UsersGridViewInitials.FieldName = "Initials"
        Me.UsersGridViewInitials.Name = "UsersGridViewInitials"
        Me.UsersGridViewInitials.Visible = True
        Me.UsersGridViewInitials.VisibleIndex = 0
        '
        'UsersGridViewName
        '
        Me.UsersGridViewName.Caption = "Nombre"
        Me.UsersGridViewName.FieldName = "Name"
        Me.UsersGridViewName.Name = "UsersGridViewName"
        Me.UsersGridViewName.Visible = True
        Me.UsersGridViewName.VisibleIndex = 1
        '
        'UsersGridViewLogin
        '
        Me.UsersGridViewLogin.Caption = "Usuario"
        Me.UsersGridViewLogin.FieldName = "Login"
        Me.UsersGridViewLogin.Name = "UsersGridViewLogin"
        Me.UsersGridViewLogin.Visible = True
        Me.UsersGridViewLogin.VisibleIndex = 2
        '
        'UsersGridViewBloqueado
        '
        Me.UsersGridViewBloqueado.Caption = "Bloqueado"
        Me.UsersGridViewBloqueado.FieldName = "Bloqueado"
        Me.UsersGridViewBloqueado.Name = "UsersGridViewBloqueado"
        Me.UsersGridViewBloqueado.Visible = True
        Me.UsersGridViewBloqueado.VisibleIndex = 3
        '
        'BlockSimpleButton
        '
        Me.BlockSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BlockSimpleButton.Image = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.Resources.Resources.Delete_16x16
        Me.BlockSimpleButton.Location = New System.Drawing.Point(548, 172)
        Me.BlockSimpleButton.Name = "BlockSimpleButton"
        Me.BlockSimpleButton.Size = New System.Drawing.Size(100, 23)
        Me.BlockSimpleButton.TabIndex = 3
        Me.BlockSimpleButton.Text = "Bloquear"
        '
        'UnblockSimpleButton
        '
        Me.UnblockSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UnblockSimpleButton.Image = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.Resources.Resources.OK_16x16
        Me.UnblockSimpleButton.Location = New System.Drawing.Point(548, 201)
        Me.UnblockSimpleButton.Name = "UnblockSimpleButton"
        Me.UnblockSimpleButton.Size = New System.Drawing.Size(100, 23)
        Me.UnblockSimpleButton.TabIndex = 4
        Me.UnblockSimpleButton.Text = "Desbloquear"
        '
        'CloseSimpleButton
        '
        Me.CloseSimpleButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseSimpleButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseSimpleButton.Image = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.Resources.Resources.Cancel16
        Me.CloseSimpleButton.Location = New System.Drawing.Point(548, 418)
        Me.CloseSimpleButton.Name = "CloseSimpleButton"
        Me.CloseSimpleButton.Size = New System.Drawing.Size(100, 23)
        Me.CloseSimpleButton.TabIndex = 5
        Me.CloseSimpleButton.Text = "Cerrar"
        '
        'xCNC260010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.CancelButton = Me.CloseSimpleButton
        Me.ClientSize = New System.Drawing.Size(660, 530)
        Me.Name = "xCNC260010"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bloqueo de Usuarios"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProjectsGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProjectsGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UsersGridControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UsersGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ProjectsGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents ProjectsGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents ProjectsGridViewId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ProjectsGridViewConfigurationName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ProjectsGridViewPasswordServer As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UsersSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents UsersGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents UsersGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents UsersGridViewInitials As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UsersGridViewName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UsersGridViewLogin As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents UsersGridViewBloqueado As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BlockSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents UnblockSimpleButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CloseSimpleButton As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
