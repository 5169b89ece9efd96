Imports DevExpress.XtraBars.Ribbon
Imports DevExpress.XtraBars
Imports DevExpress.XtraVerticalGrid
Namespace Forms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xCNC290010
    Inherits eBookGeneralRibbonForm

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents VGridControl1 As DevExpress.XtraVerticalGrid.VGridControl

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xCNC290010))
        Me.VGridControl1 = New DevExpress.XtraVerticalGrid.VGridControl()
        Me.btHelp = New DevExpress.XtraBars.BarButtonItem()
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VGridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.btHelp})
        Me.RibbonControl.MaxItemId = 10
        Me.RibbonControl.Size = New System.Drawing.Size(780, 49)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.VGridControl1)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 49)
        Me.ClientPanel.Size = New System.Drawing.Size(780, 502)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, "avert_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, "CompletePage_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "previous_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "Next_16x16.png")
        Me.GeneralSmallImageCollection.Images.SetKeyName(4, "Help_16x16.png")
        '
        'VGridControl1
        '
        Me.VGridControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VGridControl1.Location = New System.Drawing.Point(0, 0)
        Me.VGridControl1.Name = "VGridControl1"
        Me.VGridControl1.Size = New System.Drawing.Size(780, 502)
        Me.VGridControl1.TabIndex = 0
        '
        'btHelp
        '
        Me.btHelp.Id = 9
        Me.btHelp.Name = "btHelp"
        '
        'xCNC290010
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 582)
        Me.FechaCreacionFormulario = New Date(2019, 12, 2, 13, 50, 57, 0)
        Me.FechaModificacionFormulario = New Date(2019, 12, 2, 13, 51, 2, 0)
        Me.KeyPreview = True
        Me.Name = "xCNC290010"
        Me.ProgramadorAutor = "Autor Ejemplo"
        Me.ProgramadorUltimaModificación = "Autor Ejemplo"
        Me.Text = "Boletines de Seguridad"
        CType(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        CType(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VGridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btHelp As DevExpress.XtraBars.BarButtonItem
End Class
End Namespace
