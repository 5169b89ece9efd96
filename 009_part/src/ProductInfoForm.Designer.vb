<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ProductInfoForm
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '''<summary>
    '''Controles requeridos por el Diseñador de Windows Forms
    '''</summary>
    Private components As System.ComponentModel.IContainer

    '''<summary>
    '''Método necesario para admitir el Diseñador. No se puede modificar
    '''el contenido del método con el editor de código.
    '''</summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lcMain = New DevExpress.XtraLayout.LayoutControl()
        Me.pnlButtons = New DevExpress.XtraEditors.PanelControl()
        Me.btnInstall = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.pnlContent = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.lcgContent = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lcgRoot = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lciContent = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lciButtons = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.lcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcMain.SuspendLayout()
        CType(Me.pnlButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtons.SuspendLayout()
        CType(Me.lcgContent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgRoot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciContent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lciButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lcMain
        '
        Me.lcMain.Controls.Add(Me.pnlContent)
        Me.lcMain.Controls.Add(Me.pnlButtons)
        Me.lcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcMain.HiddenItems.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lcgContent})
        Me.lcMain.Location = New System.Drawing.Point(0, 0)
        Me.lcMain.Name = "baCrDa"
        Me.lcMain.Root = Me.lcgRoot
        Me.lcMain.Size = New System.Drawing.Size(419, 293)
        Me.lcMain.TabIndex = 0
        Me.lcMain.Text = "LayoutControl1"
        '
        'pnlButtons
        '
        Me.pnlButtons.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlButtons.Appearance.Options.UseBackColor = True
        Me.pnlButtons.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlButtons.Controls.Add(Me.btnInstall)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Location = New System.Drawing.Point(12, 252)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(395, 29)
        Me.pnlButtons.TabIndex = 8
        '
        'btnInstall
        '
        Me.btnInstall.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInstall.Appearance.Options.UseFont = True
        Me.btnInstall.Location = New System.Drawing.Point(170, 4)
        Me.btnInstall.Name = "btnInstall"
        Me.btnInstall.Size = New System.Drawing.Size(134, 22)
        Me.btnInstall.TabIndex = 1
        Me.btnInstall.Text = "Instalar actualización"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(310, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(82, 22)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Abortar"
        '
        'pnlContent
        '
        Me.pnlContent.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlContent.Appearance.Options.UseBackColor = True
        Me.pnlContent.Location = New System.Drawing.Point(12, 12)
        Me.pnlContent.Name = "pnlContent"
        Me.pnlContent.Size = New System.Drawing.Size(395, 236)
        Me.pnlContent.TabIndex = 7
        '
        'lcgContent
        '
        Me.lcgContent.Location = New System.Drawing.Point(0, 0)
        Me.lcgContent.Name = "Root"
        Me.lcgContent.Size = New System.Drawing.Size(453, 222)
        Me.lcgContent.Text = "Root"
        '
        'lcgRoot
        '
        Me.lcgRoot.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcgRoot.GroupBordersVisible = False
        Me.lcgRoot.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lciContent, Me.lciButtons})
        Me.lcgRoot.Name = "Root"
        Me.lcgRoot.Size = New System.Drawing.Size(419, 293)
        Me.lcgRoot.TextVisible = False
        '
        'lciContent
        '
        Me.lciContent.Control = Me.pnlContent
        Me.lciContent.Location = New System.Drawing.Point(0, 0)
        Me.lciContent.Name = "lciContent"
        Me.lciContent.Size = New System.Drawing.Size(399, 240)
        Me.lciContent.TextSize = New System.Drawing.Size(0, 0)
        Me.lciContent.TextVisible = False
        '
        'lciButtons
        '
        Me.lciButtons.Control = Me.pnlButtons
        Me.lciButtons.Location = New System.Drawing.Point(0, 240)
        Me.lciButtons.Name = "lciButtons"
        Me.lciButtons.Size = New System.Drawing.Size(399, 33)
        Me.lciButtons.TextSize = New System.Drawing.Size(0, 0)
        Me.lciButtons.TextVisible = False
        '
        'ProductInfoForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(419, 293)
        Me.Controls.Add(Me.lcMain)
        Me.IconOptions.ShowIcon = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "eBookUpdateOpenForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        CType(Me.lcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcMain.ResumeLayout(False)
        CType(Me.pnlButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtons.ResumeLayout(False)
        CType(Me.lcgContent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgRoot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciContent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lciButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lcMain As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents lcgRoot As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents btnInstall As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lcgContent As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents pnlContent As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents lciContent As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents pnlButtons As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lciButtons As DevExpress.XtraLayout.LayoutControlItem

End Class
