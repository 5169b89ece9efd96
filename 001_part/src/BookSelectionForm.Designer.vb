Partial NotInheritable Class BookSelectionForm
    Inherits LORVAVEX.MINETRA.WinForms.eBookGeneralRibbonForm

    'Overrides sustituye al método Dispose de la clase base para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents MainPage As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents MainGroup As DevExpress.XtraBars.Ribbon.RibbonPageGroup

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BookSelectionForm))
        Me.MainPage = New DevExpress.XtraBars.Ribbon.RibbonPage
        Me.MainGroup = New DevExpress.XtraBars.Ribbon.RibbonPageGroup
        Me.SelectAllItem = New DevExpress.XtraBars.BarButtonItem
        Me.ClearAllItem = New DevExpress.XtraBars.BarButtonItem
        Me.ConfirmItem = New DevExpress.XtraBars.BarButtonItem
        Me.ButtonGroupBox = New System.Windows.Forms.GroupBox
        Me.FilterButton1 = New DevExpress.XtraEditors.SimpleButton
        Me.FilterButton2 = New DevExpress.XtraEditors.SimpleButton
        Me.FilterButton3 = New DevExpress.XtraEditors.SimpleButton
        Me.FilterButton4 = New DevExpress.XtraEditors.SimpleButton
        Me.FilterButton5 = New DevExpress.XtraEditors.SimpleButton
        Me.FilterButton6 = New DevExpress.XtraEditors.SimpleButton
        Me.FilterButton7 = New DevExpress.XtraEditors.SimpleButton
        Me.FilterButton8 = New DevExpress.XtraEditors.SimpleButton
        Me.TitleLabel = New System.Windows.Forms.Label
        Me.FilterButton9 = New DevExpress.XtraEditors.SimpleButton
        Me.WaitPictureBox = New System.Windows.Forms.PictureBox
        Me.HintPictureBox = New System.Windows.Forms.PictureBox
        Me.StatusLabel = New System.Windows.Forms.Label
        Me.SearchTextBox = New System.Windows.Forms.TextBox
        Me.CaptionLabel = New System.Windows.Forms.Label
        Me.SelectedNodeTextBox = New System.Windows.Forms.TextBox
        Me.ChapterTree = New System.Windows.Forms.TreeView
        Me.PreviewGrid = New System.Windows.Forms.DataGrid
        Me.SmallImages = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ProgressLabel = New System.Windows.Forms.Label
        DirectCast(Me.RibbonControl, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.ClientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ClientPanel.SuspendLayout()
        DirectCast(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonGroupBox.SuspendLayout()
        DirectCast(Me.WaitPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.HintPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.PreviewGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.SmallImages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl
        '
        Me.RibbonControl.ExpandCollapseItem.Id = 0
        Me.RibbonControl.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SelectAllItem, Me.ClearAllItem, Me.ConfirmItem})
        Me.RibbonControl.LargeImages = Me.SmallImages
        Me.RibbonControl.MaxItemId = 12
        Me.RibbonControl.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.MainPage})
        Me.RibbonControl.Size = New System.Drawing.Size(778, 131)
        Me.RibbonControl.Toolbar.ShowCustomizeItem = False
        '
        'ClientPanel
        '
        Me.ClientPanel.Controls.Add(Me.ProgressLabel)
        Me.ClientPanel.Controls.Add(Me.ButtonGroupBox)
        Me.ClientPanel.Controls.Add(Me.WaitPictureBox)
        Me.ClientPanel.Controls.Add(Me.HintPictureBox)
        Me.ClientPanel.Controls.Add(Me.StatusLabel)
        Me.ClientPanel.Controls.Add(Me.SearchTextBox)
        Me.ClientPanel.Controls.Add(Me.CaptionLabel)
        Me.ClientPanel.Controls.Add(Me.SelectedNodeTextBox)
        Me.ClientPanel.Controls.Add(Me.ChapterTree)
        Me.ClientPanel.Controls.Add(Me.PreviewGrid)
        Me.ClientPanel.Location = New System.Drawing.Point(0, 131)
        Me.ClientPanel.Size = New System.Drawing.Size(778, 390)
        '
        'GeneralSmallImageCollection
        '
        Me.GeneralSmallImageCollection.ImageStream = CType(resources.GetObject("GeneralSmallImageCollection.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.GeneralSmallImageCollection.Images.SetKeyName(0, " ")
        Me.GeneralSmallImageCollection.Images.SetKeyName(1, " ")
        Me.GeneralSmallImageCollection.Images.SetKeyName(2, "")
        Me.GeneralSmallImageCollection.Images.SetKeyName(3, "")
        '
        'MainPage
        '
        Me.MainPage.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.MainGroup})
        Me.MainPage.Name = "MainPage"
        Me.MainPage.Text = "Acciones"
        '
        'MainGroup
        '
        Me.MainGroup.ItemLinks.Add(Me.SelectAllItem)
        Me.MainGroup.ItemLinks.Add(Me.ClearAllItem)
        Me.MainGroup.ItemLinks.Add(Me.ConfirmItem)
        Me.MainGroup.Name = "MainGroup"
        Me.MainGroup.Text = "Acciones"
        '
        'SelectAllItem
        '
        Me.SelectAllItem.Caption = "Marcar Todo"
        Me.SelectAllItem.Id = 8
        Me.SelectAllItem.LargeImageIndex = 1
        Me.SelectAllItem.Name = "SelectAllItem"
        '
        'ClearAllItem
        '
        Me.ClearAllItem.Caption = "Desmarcar Todo"
        Me.ClearAllItem.Id = 9
        Me.ClearAllItem.LargeImageIndex = 2
        Me.ClearAllItem.Name = "ClearAllItem"
        '
        'ConfirmItem
        '
        Me.ConfirmItem.Caption = "Ejecutar"
        Me.ConfirmItem.Id = 10
        Me.ConfirmItem.LargeImageIndex = 0
        Me.ConfirmItem.Name = "ConfirmItem"
        '
        'ButtonGroupBox
        '
        Me.ButtonGroupBox.Controls.Add(Me.FilterButton1)
        Me.ButtonGroupBox.Controls.Add(Me.FilterButton2)
        Me.ButtonGroupBox.Controls.Add(Me.FilterButton3)
        Me.ButtonGroupBox.Controls.Add(Me.FilterButton4)
        Me.ButtonGroupBox.Controls.Add(Me.FilterButton5)
        Me.ButtonGroupBox.Controls.Add(Me.FilterButton6)
        Me.ButtonGroupBox.Controls.Add(Me.FilterButton7)
        Me.ButtonGroupBox.Controls.Add(Me.FilterButton8)
        Me.ButtonGroupBox.Controls.Add(Me.TitleLabel)
        Me.ButtonGroupBox.Controls.Add(Me.FilterButton9)
        Me.ButtonGroupBox.Location = New System.Drawing.Point(6, 317)
        Me.ButtonGroupBox.Name = "ButtonGroupBox"
        Me.ButtonGroupBox.Size = New System.Drawing.Size(760, 36)
        Me.ButtonGroupBox.TabIndex = 80
        Me.ButtonGroupBox.TabStop = False
        '
        'FilterButton1
        '
        Me.FilterButton1.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterButton1.Appearance.Options.UseFont = True
        Me.FilterButton1.Location = New System.Drawing.Point(511, 9)
        Me.FilterButton1.Name = "FilterButton1"
        Me.FilterButton1.Size = New System.Drawing.Size(40, 23)
        Me.FilterButton1.TabIndex = 77
        Me.FilterButton1.Text = "F10"
        '
        'FilterButton2
        '
        Me.FilterButton2.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterButton2.Appearance.Options.UseFont = True
        Me.FilterButton2.Location = New System.Drawing.Point(467, 9)
        Me.FilterButton2.Name = "FilterButton2"
        Me.FilterButton2.Size = New System.Drawing.Size(40, 23)
        Me.FilterButton2.TabIndex = 76
        Me.FilterButton2.Text = "F9"
        '
        'FilterButton3
        '
        Me.FilterButton3.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterButton3.Appearance.Options.UseFont = True
        Me.FilterButton3.Location = New System.Drawing.Point(423, 9)
        Me.FilterButton3.Name = "FilterButton3"
        Me.FilterButton3.Size = New System.Drawing.Size(40, 23)
        Me.FilterButton3.TabIndex = 75
        Me.FilterButton3.Text = "F8"
        '
        'FilterButton4
        '
        Me.FilterButton4.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterButton4.Appearance.Options.UseFont = True
        Me.FilterButton4.Location = New System.Drawing.Point(379, 9)
        Me.FilterButton4.Name = "FilterButton4"
        Me.FilterButton4.Size = New System.Drawing.Size(40, 23)
        Me.FilterButton4.TabIndex = 74
        Me.FilterButton4.Text = "F7"
        '
        'FilterButton5
        '
        Me.FilterButton5.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterButton5.Appearance.Options.UseFont = True
        Me.FilterButton5.Location = New System.Drawing.Point(335, 9)
        Me.FilterButton5.Name = "FilterButton5"
        Me.FilterButton5.Size = New System.Drawing.Size(40, 23)
        Me.FilterButton5.TabIndex = 73
        Me.FilterButton5.Text = "F6"
        '
        'FilterButton6
        '
        Me.FilterButton6.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterButton6.Appearance.Options.UseFont = True
        Me.FilterButton6.Location = New System.Drawing.Point(291, 9)
        Me.FilterButton6.Name = "FilterButton6"
        Me.FilterButton6.Size = New System.Drawing.Size(40, 23)
        Me.FilterButton6.TabIndex = 72
        Me.FilterButton6.Text = "F5"
        '
        'FilterButton7
        '
        Me.FilterButton7.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterButton7.Appearance.Options.UseFont = True
        Me.FilterButton7.Location = New System.Drawing.Point(247, 9)
        Me.FilterButton7.Name = "FilterButton7"
        Me.FilterButton7.Size = New System.Drawing.Size(40, 23)
        Me.FilterButton7.TabIndex = 71
        Me.FilterButton7.Text = "F4"
        '
        'FilterButton8
        '
        Me.FilterButton8.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterButton8.Appearance.Options.UseFont = True
        Me.FilterButton8.Location = New System.Drawing.Point(203, 9)
        Me.FilterButton8.Name = "FilterButton8"
        Me.FilterButton8.Size = New System.Drawing.Size(40, 23)
        Me.FilterButton8.TabIndex = 70
        Me.FilterButton8.Text = "F3"
        '
        'TitleLabel
        '
        Me.TitleLabel.Location = New System.Drawing.Point(54, 8)
        Me.TitleLabel.Name = "TitleLabel"
        Me.TitleLabel.Size = New System.Drawing.Size(100, 23)
        Me.TitleLabel.TabIndex = 69
        Me.TitleLabel.Text = "Funcciones"
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FilterButton9
        '
        Me.FilterButton9.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FilterButton9.Appearance.Options.UseFont = True
        Me.FilterButton9.Location = New System.Drawing.Point(159, 9)
        Me.FilterButton9.Name = "FilterButton9"
        Me.FilterButton9.Size = New System.Drawing.Size(40, 23)
        Me.FilterButton9.TabIndex = 68
        Me.FilterButton9.Text = "F1"
        '
        'WaitPictureBox
        '
        Me.WaitPictureBox.BackColor = System.Drawing.Color.White
        Me.WaitPictureBox.Image = CType(resources.GetObject("WaitPictureBox.Image"), System.Drawing.Image)
        Me.WaitPictureBox.Location = New System.Drawing.Point(356, 192)
        Me.WaitPictureBox.Name = "WaitPictureBox"
        Me.WaitPictureBox.Size = New System.Drawing.Size(31, 32)
        Me.WaitPictureBox.TabIndex = 86
        Me.WaitPictureBox.TabStop = False
        Me.WaitPictureBox.Visible = False
        '
        'HintPictureBox
        '
        Me.HintPictureBox.Image = CType(resources.GetObject("HintPictureBox.Image"), System.Drawing.Image)
        Me.HintPictureBox.Location = New System.Drawing.Point(508, 3)
        Me.HintPictureBox.Name = "HintPictureBox"
        Me.HintPictureBox.Size = New System.Drawing.Size(24, 24)
        Me.HintPictureBox.TabIndex = 85
        Me.HintPictureBox.TabStop = False
        Me.HintPictureBox.Visible = False
        '
        'StatusLabel
        '
        Me.StatusLabel.BackColor = System.Drawing.Color.White
        Me.StatusLabel.Font = New System.Drawing.Font("Tahoma", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusLabel.ForeColor = System.Drawing.Color.Navy
        Me.StatusLabel.Location = New System.Drawing.Point(16, 136)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(720, 40)
        Me.StatusLabel.TabIndex = 84
        Me.StatusLabel.Text = "Ejecutando consulta, por favor espere ..."
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.StatusLabel.Visible = False
        '
        'SearchTextBox
        '
        Me.SearchTextBox.Location = New System.Drawing.Point(540, 3)
        Me.SearchTextBox.Name = "SearchTextBox"
        Me.SearchTextBox.Size = New System.Drawing.Size(216, 21)
        Me.SearchTextBox.TabIndex = 81
        Me.SearchTextBox.Visible = False
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CaptionLabel.ForeColor = System.Drawing.Color.Black
        Me.CaptionLabel.Location = New System.Drawing.Point(4, 3)
        Me.CaptionLabel.Name = "CaptionLabel"
        Me.CaptionLabel.Size = New System.Drawing.Size(322, 16)
        Me.CaptionLabel.TabIndex = 82
        Me.CaptionLabel.Text = "Seleccione el contenido del reporte, y haga clic en Ejecutar."
        Me.CaptionLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SelectedNodeTextBox
        '
        Me.SelectedNodeTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectedNodeTextBox.Location = New System.Drawing.Point(4, 303)
        Me.SelectedNodeTextBox.Name = "SelectedNodeTextBox"
        Me.SelectedNodeTextBox.Size = New System.Drawing.Size(760, 21)
        Me.SelectedNodeTextBox.TabIndex = 79
        '
        'ChapterTree
        '
        Me.ChapterTree.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChapterTree.CheckBoxes = True
        Me.ChapterTree.FullRowSelect = True
        Me.ChapterTree.Indent = 50
        Me.ChapterTree.Location = New System.Drawing.Point(4, 33)
        Me.ChapterTree.Name = "ChapterTree"
        Me.ChapterTree.ShowLines = False
        Me.ChapterTree.Size = New System.Drawing.Size(762, 264)
        Me.ChapterTree.TabIndex = 78
        '
        'PreviewGrid
        '
        Me.PreviewGrid.BackgroundColor = System.Drawing.Color.White
        Me.PreviewGrid.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.PreviewGrid.CaptionFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewGrid.CaptionText = "Elementos disponibles para el reporte"
        Me.PreviewGrid.DataMember = ""
        Me.PreviewGrid.FlatMode = True
        Me.PreviewGrid.ForeColor = System.Drawing.Color.Navy
        Me.PreviewGrid.GridLineColor = System.Drawing.Color.Navy
        Me.PreviewGrid.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.PreviewGrid.HeaderBackColor = System.Drawing.Color.Navy
        Me.PreviewGrid.HeaderFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreviewGrid.HeaderForeColor = System.Drawing.Color.White
        Me.PreviewGrid.Location = New System.Drawing.Point(7, 33)
        Me.PreviewGrid.Name = "PreviewGrid"
        Me.PreviewGrid.PreferredColumnWidth = 275
        Me.PreviewGrid.ReadOnly = True
        Me.PreviewGrid.Size = New System.Drawing.Size(754, 251)
        Me.PreviewGrid.TabIndex = 83
        '
        'SmallImages
        '
        Me.SmallImages.ImageSize = New System.Drawing.Size(32, 32)
        Me.SmallImages.ImageStream = CType(resources.GetObject("SmallImages.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.SmallImages.Images.SetKeyName(0, " ")
        Me.SmallImages.Images.SetKeyName(1, " ")
        Me.SmallImages.Images.SetKeyName(2, " ")
        '
        'ProgressLabel
        '
        Me.ProgressLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressLabel.ForeColor = System.Drawing.Color.Navy
        Me.ProgressLabel.Location = New System.Drawing.Point(16, 369)
        Me.ProgressLabel.Name = "ProgressLabel"
        Me.ProgressLabel.Size = New System.Drawing.Size(240, 16)
        Me.ProgressLabel.TabIndex = 87
        Me.ProgressLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ProgressLabel.Visible = False
        '
        'BookSelectionForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(778, 552)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Reportes_Generales"
        Me.Text = "Reportes Generales"
        Me.UrlDocumentation = "V52.FM.WE.WF.006"
        DirectCast(Me.RibbonControl, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.ClientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ClientPanel.ResumeLayout(False)
        Me.ClientPanel.PerformLayout()
        DirectCast(Me.GeneralSmallImageCollection, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonGroupBox.ResumeLayout(False)
        DirectCast(Me.WaitPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.HintPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.PreviewGrid, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.SmallImages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ButtonGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FilterButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FilterButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FilterButton3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FilterButton4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FilterButton5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FilterButton6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FilterButton7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FilterButton8 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents FilterButton9 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents WaitPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents HintPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents SearchTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
    Friend WithEvents SelectedNodeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ChapterTree As System.Windows.Forms.TreeView
    Friend WithEvents PreviewGrid As System.Windows.Forms.DataGrid
    Friend WithEvents SelectAllItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ClearAllItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ConfirmItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SmallImages As DevExpress.Utils.ImageCollection
    Friend WithEvents ProgressLabel As System.Windows.Forms.Label
End Class
