Namespace Controls
Partial Class DownloadSatellitesXtraUserControl
    Inherits DevExpress.XtraEditors.XtraUserControl


#Region " Component Designer generated code "

    ''' <summary> 
    ''' Required method for Designer support - do not modify 
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GridControl_prodotti_downl = New DevExpress.XtraGrid.GridControl()
        Me.LayoutView_prodotti_downl = New DevExpress.XtraGrid.Views.Layout.LayoutView()
        Me.LayoutViewColumn_miniatura = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.LayoutViewField_miniatura = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn_short_name = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.RepositoryItemMemoEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
        Me.LayoutViewField_short_name = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn_editKey = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.LayoutViewField_editKey = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn_selezione = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.RepositoryItemCheckEdit7 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.LayoutViewField_selezione = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn_documento = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.RepositoryItemHyperLinkEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.LayoutViewField_documento = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn_cartaOrdine = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.RepositoryItemHyperLinkEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.LayoutViewField_cartaOrdine = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn_imgPreview = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.RepositoryItemPictureEdit8 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.LayoutViewField_imgPreview = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn_nome_da_visualizzare = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.RepositoryItemHyperLinkEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.LayoutViewField_nome_da_visualizzare = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn_tool_tip = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.LayoutViewField_tool_tip = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn_downloadable = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.RepositoryItemHyperLinkEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.LayoutViewField_downloadable = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn_estensione = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.LayoutViewField_estensione = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn_dimensione = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.LayoutViewField_dimensione = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn_contenuto = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.LayoutViewField_contenuto = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn_data = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.LayoutViewField_data = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewColumn_descrizione = New DevExpress.XtraGrid.Columns.LayoutViewColumn()
        Me.LayoutViewField_descrizione = New DevExpress.XtraGrid.Views.Layout.LayoutViewField()
        Me.LayoutViewField_posizione = New DevExpress.XtraGrid.Views.Layout.LayoutViewCard()
        CType(Me.GridControl_prodotti_downl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutView_prodotti_downl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_miniatura, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_short_name, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_editKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_selezione, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_documento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_cartaOrdine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_imgPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_nome_da_visualizzare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_tool_tip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_downloadable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_estensione, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_dimensione, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_contenuto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_data, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_descrizione, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutViewField_posizione, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl_prodotti_downl
        '
        Me.GridControl_prodotti_downl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GridControl_prodotti_downl.Location = New System.Drawing.Point(0, 0)
        Me.GridControl_prodotti_downl.MainView = Me.LayoutView_prodotti_downl
        Me.GridControl_prodotti_downl.Name = "GridControl_prodotti_downl"
        Me.GridControl_prodotti_downl.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemMemoEdit1, Me.RepositoryItemCheckEdit7, Me.RepositoryItemHyperLinkEdit4, Me.RepositoryItemPictureEdit8, Me.RepositoryItemHyperLinkEdit1, Me.RepositoryItemHyperLinkEdit3, Me.RepositoryItemHyperLinkEdit2})
        Me.GridControl_prodotti_downl.Size = New System.Drawing.Size(685, 297)
        Me.GridControl_prodotti_downl.TabIndex = 1
        Me.GridControl_prodotti_downl.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.LayoutView_prodotti_downl})
        '
        'LayoutView_prodotti_downl
        '
        Me.LayoutView_prodotti_downl.Appearance.Card.Options.UseBackColor = True
        Me.LayoutView_prodotti_downl.Appearance.Card.Options.UseBorderColor = True
        Me.LayoutView_prodotti_downl.Appearance.Card.Options.UseFont = True
        Me.LayoutView_prodotti_downl.Appearance.Card.Options.UseForeColor = True
        Me.LayoutView_prodotti_downl.Appearance.Card.Options.UseImage = True
        Me.LayoutView_prodotti_downl.Appearance.Card.Options.UseTextOptions = True
        Me.LayoutView_prodotti_downl.CardMinSize = New System.Drawing.Size(275, 193)
        Me.LayoutView_prodotti_downl.Columns.AddRange(New DevExpress.XtraGrid.Columns.LayoutViewColumn() {Me.LayoutViewColumn_miniatura, Me.LayoutViewColumn_short_name, Me.LayoutViewColumn_editKey, Me.LayoutViewColumn_selezione, Me.LayoutViewColumn_documento, Me.LayoutViewColumn_cartaOrdine, Me.LayoutViewColumn_imgPreview, Me.LayoutViewColumn_nome_da_visualizzare, Me.LayoutViewColumn_tool_tip, Me.LayoutViewColumn_downloadable, Me.LayoutViewColumn_estensione, Me.LayoutViewColumn_dimensione, Me.LayoutViewColumn_contenuto, Me.LayoutViewColumn_data, Me.LayoutViewColumn_descrizione})
        Me.LayoutView_prodotti_downl.GridControl = Me.GridControl_prodotti_downl
        Me.LayoutView_prodotti_downl.HiddenItems.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutViewField_editKey, Me.LayoutViewField_dimensione, Me.LayoutViewField_nome_da_visualizzare})
        Me.LayoutView_prodotti_downl.Name = "LayoutView_prodotti_downl"
        Me.LayoutView_prodotti_downl.OptionsCustomization.AllowFilter = False
        Me.LayoutView_prodotti_downl.OptionsCustomization.AllowSort = False
        Me.LayoutView_prodotti_downl.OptionsItemText.AlignMode = DevExpress.XtraGrid.Views.Layout.FieldTextAlignMode.AutoSize
        Me.LayoutView_prodotti_downl.OptionsMultiRecordMode.MaxCardColumns = 4
        Me.LayoutView_prodotti_downl.OptionsMultiRecordMode.MaxCardRows = 3
        Me.LayoutView_prodotti_downl.OptionsMultiRecordMode.MultiRowScrollBarOrientation = DevExpress.XtraGrid.Views.Layout.ScrollBarOrientation.Horizontal
        Me.LayoutView_prodotti_downl.OptionsView.AnimationType = DevExpress.XtraGrid.Views.Base.GridAnimationType.AnimateAllContent
        Me.LayoutView_prodotti_downl.OptionsView.ShowCardCaption = False
        Me.LayoutView_prodotti_downl.OptionsView.ShowHeaderPanel = False
        Me.LayoutView_prodotti_downl.OptionsView.ViewMode = DevExpress.XtraGrid.Views.Layout.LayoutViewMode.MultiRow
        Me.LayoutView_prodotti_downl.TemplateCard = Me.LayoutViewField_posizione
        '
        'LayoutViewColumn_miniatura
        '
        Me.LayoutViewColumn_miniatura.AppearanceCell.Font = New System.Drawing.Font("Verdana", 14.25!)
        Me.LayoutViewColumn_miniatura.AppearanceCell.Options.UseFont = True
        Me.LayoutViewColumn_miniatura.Caption = "LayoutViewColumn_miniatura"
        Me.LayoutViewColumn_miniatura.FieldName = "N°"
        Me.LayoutViewColumn_miniatura.LayoutViewField = Me.LayoutViewField_miniatura
        Me.LayoutViewColumn_miniatura.Name = "LayoutViewColumn_miniatura"
        Me.LayoutViewColumn_miniatura.OptionsColumn.AllowEdit = False
        Me.LayoutViewColumn_miniatura.OptionsColumn.AllowFocus = False
        Me.LayoutViewColumn_miniatura.OptionsColumn.ReadOnly = True
        Me.LayoutViewField_miniatura.EditorPreferredWidth = 156
        Me.LayoutViewField_miniatura.Location = New System.Drawing.Point(95, 0)
        Me.LayoutViewField_miniatura.Name = "LayoutViewField_miniatura"
        Me.LayoutViewField_miniatura.Size = New System.Drawing.Size(160, 24)
        Me.LayoutViewField_miniatura.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutViewField_miniatura.TextVisible = False
        '
        'LayoutViewColumn_short_name
        '
        Me.LayoutViewColumn_short_name.Caption = "nome"
        Me.LayoutViewColumn_short_name.ColumnEdit = Me.RepositoryItemMemoEdit1
        Me.LayoutViewColumn_short_name.FieldName = "Name"
        Me.LayoutViewColumn_short_name.LayoutViewField = Me.LayoutViewField_short_name
        Me.LayoutViewColumn_short_name.Name = "LayoutViewColumn_short_name"
        Me.LayoutViewColumn_short_name.OptionsColumn.AllowEdit = False
        Me.LayoutViewColumn_short_name.OptionsColumn.AllowFocus = False
        Me.LayoutViewColumn_short_name.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.LayoutViewColumn_short_name.OptionsColumn.AllowMove = False
        Me.LayoutViewColumn_short_name.OptionsColumn.AllowShowHide = False
        Me.LayoutViewColumn_short_name.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.LayoutViewColumn_short_name.OptionsColumn.ReadOnly = True
        Me.LayoutViewColumn_short_name.OptionsColumn.ShowInCustomizationForm = False
        Me.LayoutViewField_short_name.OptionsField.SortFilterButtonShowMode = DevExpress.XtraGrid.Views.Layout.SortFilterButtonShowMode.Nowhere
        Me.LayoutViewColumn_short_name.OptionsFilter.AllowAutoFilter = False
        Me.LayoutViewColumn_short_name.OptionsFilter.AllowFilter = False
        '
        'RepositoryItemMemoEdit1
        '
        Me.RepositoryItemMemoEdit1.AllowFocused = False
        Me.RepositoryItemMemoEdit1.Name = "RepositoryItemMemoEdit1"
        '
        'LayoutViewField_short_name
        '
        Me.LayoutViewField_short_name.EditorPreferredWidth = 156
        Me.LayoutViewField_short_name.Location = New System.Drawing.Point(95, 24)
        Me.LayoutViewField_short_name.Name = "LayoutViewField_short_name"
        Me.LayoutViewField_short_name.Size = New System.Drawing.Size(160, 29)
        Me.LayoutViewField_short_name.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutViewField_short_name.TextVisible = False
        '
        'LayoutViewColumn_editKey
        '
        Me.LayoutViewColumn_editKey.Caption = "LayoutViewColumn_editKey"
        Me.LayoutViewColumn_editKey.FieldName = "License"
        Me.LayoutViewColumn_editKey.LayoutViewField = Me.LayoutViewField_editKey
        Me.LayoutViewColumn_editKey.Name = "LayoutViewColumn_editKey"
        Me.LayoutViewColumn_editKey.OptionsColumn.ReadOnly = True
        Me.LayoutViewField_editKey.EditorPreferredWidth = 10
        Me.LayoutViewField_editKey.Location = New System.Drawing.Point(0, 0)
        Me.LayoutViewField_editKey.Name = "LayoutViewField_editKey"
        Me.LayoutViewField_editKey.Size = New System.Drawing.Size(259, 165)
        Me.LayoutViewField_editKey.TextSize = New System.Drawing.Size(107, 20)
        '
        'LayoutViewColumn_selezione
        '
        Me.LayoutViewColumn_selezione.Caption = "LayoutViewColumn_selezione"
        Me.LayoutViewColumn_selezione.ColumnEdit = Me.RepositoryItemCheckEdit7
        Me.LayoutViewColumn_selezione.FieldName = "IsExpirated"
        Me.LayoutViewColumn_selezione.LayoutViewField = Me.LayoutViewField_selezione
        Me.LayoutViewColumn_selezione.Name = "LayoutViewColumn_selezione"
        Me.LayoutViewColumn_selezione.OptionsColumn.ReadOnly = True
        '
        'RepositoryItemCheckEdit7
        '
        Me.RepositoryItemCheckEdit7.AllowFocused = False
        Me.RepositoryItemCheckEdit7.AutoHeight = False
        Me.RepositoryItemCheckEdit7.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Style16
        Me.RepositoryItemCheckEdit7.ImageOptions.ImageChecked = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.Resources.Resources.area_selezionata_4
        Me.RepositoryItemCheckEdit7.ImageOptions.ImageGrayed = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.Resources.Resources.area_vuota
        Me.RepositoryItemCheckEdit7.ImageOptions.ImageUnchecked = Global.LORVAVEX.MINETRA.WinForms.Chk_Net.My.Resources.Resources.area_vuota
        Me.RepositoryItemCheckEdit7.Name = "RepositoryItemCheckEdit7"
        Me.RepositoryItemCheckEdit7.ReadOnly = True
        Me.LayoutViewField_selezione.EditorPreferredWidth = 27
        Me.LayoutViewField_selezione.Location = New System.Drawing.Point(0, 53)
        Me.LayoutViewField_selezione.Name = "LayoutViewField_selezione"
        Me.LayoutViewField_selezione.Size = New System.Drawing.Size(95, 24)
        Me.LayoutViewField_selezione.TextSize = New System.Drawing.Size(59, 13)
        '
        'LayoutViewColumn_documento
        '
        Me.LayoutViewColumn_documento.Caption = "tipo"
        Me.LayoutViewColumn_documento.ColumnEdit = Me.RepositoryItemHyperLinkEdit3
        Me.LayoutViewColumn_documento.FieldName = "LayoutViewColumn_documento"
        Me.LayoutViewColumn_documento.LayoutViewField = Me.LayoutViewField_documento
        Me.LayoutViewColumn_documento.Name = "LayoutViewColumn_documento"
        Me.LayoutViewColumn_documento.OptionsColumn.ReadOnly = True
        Me.LayoutViewColumn_documento.UnboundExpression = "TextFromValueImmediate(cartaOrdine)"
        Me.LayoutViewColumn_documento.UnboundType = DevExpress.Data.UnboundColumnType.[String]
        '
        'RepositoryItemHyperLinkEdit3
        '
        Me.RepositoryItemHyperLinkEdit3.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit3.Name = "RepositoryItemHyperLinkEdit3"
        Me.LayoutViewField_documento.EditorPreferredWidth = 53
        Me.LayoutViewField_documento.Location = New System.Drawing.Point(198, 77)
        Me.LayoutViewField_documento.Name = "LayoutViewField_documento"
        Me.LayoutViewField_documento.Size = New System.Drawing.Size(57, 24)
        Me.LayoutViewField_documento.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutViewField_documento.TextVisible = False
        '
        'LayoutViewColumn_cartaOrdine
        '
        Me.LayoutViewColumn_cartaOrdine.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.LayoutViewColumn_cartaOrdine.AppearanceCell.Options.UseFont = True
        Me.LayoutViewColumn_cartaOrdine.Caption = "Cart. Ordine"
        Me.LayoutViewColumn_cartaOrdine.ColumnEdit = Me.RepositoryItemHyperLinkEdit4
        Me.LayoutViewColumn_cartaOrdine.FieldName = "URL"
        Me.LayoutViewColumn_cartaOrdine.LayoutViewField = Me.LayoutViewField_cartaOrdine
        Me.LayoutViewColumn_cartaOrdine.Name = "LayoutViewColumn_cartaOrdine"
        Me.LayoutViewColumn_cartaOrdine.OptionsColumn.ReadOnly = True
        Me.LayoutViewColumn_cartaOrdine.UnboundExpression = "TextFromValueImmediate(cartaOrdine)"
        Me.LayoutViewColumn_cartaOrdine.UnboundType = DevExpress.Data.UnboundColumnType.[String]
        '
        'RepositoryItemHyperLinkEdit4
        '
        Me.RepositoryItemHyperLinkEdit4.Appearance.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.RepositoryItemHyperLinkEdit4.Appearance.Options.UseFont = True
        Me.RepositoryItemHyperLinkEdit4.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit4.Name = "RepositoryItemHyperLinkEdit4"
        Me.LayoutViewField_cartaOrdine.EditorPreferredWidth = 99
        Me.LayoutViewField_cartaOrdine.Location = New System.Drawing.Point(95, 53)
        Me.LayoutViewField_cartaOrdine.Name = "LayoutViewField_cartaOrdine"
        Me.LayoutViewField_cartaOrdine.Size = New System.Drawing.Size(103, 24)
        Me.LayoutViewField_cartaOrdine.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutViewField_cartaOrdine.TextVisible = False
        '
        'LayoutViewColumn_imgPreview
        '
        Me.LayoutViewColumn_imgPreview.Caption = "thumbnail"
        Me.LayoutViewColumn_imgPreview.ColumnEdit = Me.RepositoryItemPictureEdit8
        Me.LayoutViewColumn_imgPreview.FieldName = "Icon"
        Me.LayoutViewColumn_imgPreview.LayoutViewField = Me.LayoutViewField_imgPreview
        Me.LayoutViewColumn_imgPreview.Name = "LayoutViewColumn_imgPreview"
        Me.LayoutViewColumn_imgPreview.OptionsColumn.AllowEdit = False
        Me.LayoutViewColumn_imgPreview.OptionsColumn.AllowFocus = False
        Me.LayoutViewColumn_imgPreview.OptionsColumn.AllowMove = False
        Me.LayoutViewColumn_imgPreview.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.LayoutViewColumn_imgPreview.OptionsColumn.ReadOnly = True
        '
        'RepositoryItemPictureEdit8
        '
        Me.RepositoryItemPictureEdit8.AllowFocused = False
        Me.RepositoryItemPictureEdit8.Name = "RepositoryItemPictureEdit8"
        Me.RepositoryItemPictureEdit8.ReadOnly = True
        Me.RepositoryItemPictureEdit8.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
        Me.LayoutViewField_imgPreview.EditorPreferredWidth = 91
        Me.LayoutViewField_imgPreview.Location = New System.Drawing.Point(0, 0)
        Me.LayoutViewField_imgPreview.Name = "LayoutViewField_imgPreview"
        Me.LayoutViewField_imgPreview.Size = New System.Drawing.Size(95, 53)
        Me.LayoutViewField_imgPreview.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutViewField_imgPreview.TextVisible = False
        '
        'LayoutViewColumn_nome_da_visualizzare
        '
        Me.LayoutViewColumn_nome_da_visualizzare.Caption = "nome file/cartart./err."
        Me.LayoutViewColumn_nome_da_visualizzare.ColumnEdit = Me.RepositoryItemHyperLinkEdit1
        Me.LayoutViewColumn_nome_da_visualizzare.FieldName = "Version-Disponible"
        Me.LayoutViewColumn_nome_da_visualizzare.LayoutViewField = Me.LayoutViewField_nome_da_visualizzare
        Me.LayoutViewColumn_nome_da_visualizzare.Name = "LayoutViewColumn_nome_da_visualizzare"
        Me.LayoutViewColumn_nome_da_visualizzare.OptionsColumn.AllowGroup = DevExpress.Utils.DefaultBoolean.[False]
        Me.LayoutViewColumn_nome_da_visualizzare.OptionsColumn.AllowMove = False
        Me.LayoutViewColumn_nome_da_visualizzare.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.LayoutViewColumn_nome_da_visualizzare.OptionsColumn.ReadOnly = True
        Me.LayoutViewColumn_nome_da_visualizzare.OptionsFilter.AllowAutoFilter = False
        Me.LayoutViewColumn_nome_da_visualizzare.OptionsFilter.AllowFilter = False
        '
        'RepositoryItemHyperLinkEdit1
        '
        Me.RepositoryItemHyperLinkEdit1.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit1.Name = "RepositoryItemHyperLinkEdit1"
        Me.LayoutViewField_nome_da_visualizzare.EditorPreferredWidth = 20
        Me.LayoutViewField_nome_da_visualizzare.Location = New System.Drawing.Point(0, 0)
        Me.LayoutViewField_nome_da_visualizzare.Name = "LayoutViewField_nome_da_visualizzare"
        Me.LayoutViewField_nome_da_visualizzare.Size = New System.Drawing.Size(259, 165)
        Me.LayoutViewField_nome_da_visualizzare.TextSize = New System.Drawing.Size(106, 13)
        '
        'LayoutViewColumn_tool_tip
        '
        Me.LayoutViewColumn_tool_tip.AppearanceCell.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.LayoutViewColumn_tool_tip.AppearanceCell.Options.UseFont = True
        Me.LayoutViewColumn_tool_tip.AppearanceCell.Options.UseTextOptions = True
        Me.LayoutViewColumn_tool_tip.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LayoutViewColumn_tool_tip.Caption = "Descrizione"
        Me.LayoutViewColumn_tool_tip.FieldName = "Description"
        Me.LayoutViewColumn_tool_tip.LayoutViewField = Me.LayoutViewField_tool_tip
        Me.LayoutViewColumn_tool_tip.Name = "LayoutViewColumn_tool_tip"
        Me.LayoutViewColumn_tool_tip.OptionsColumn.AllowEdit = False
        Me.LayoutViewColumn_tool_tip.OptionsColumn.AllowFocus = False
        Me.LayoutViewColumn_tool_tip.OptionsColumn.AllowMove = False
        Me.LayoutViewColumn_tool_tip.OptionsColumn.ReadOnly = True
        Me.LayoutViewColumn_tool_tip.OptionsFilter.AllowAutoFilter = False
        Me.LayoutViewColumn_tool_tip.OptionsFilter.AllowFilter = False
        '
        'LayoutViewField_tool_tip
        '
        Me.LayoutViewField_tool_tip.EditorPreferredWidth = 194
        Me.LayoutViewField_tool_tip.Location = New System.Drawing.Point(0, 77)
        Me.LayoutViewField_tool_tip.Name = "LayoutViewField_tool_tip"
        Me.LayoutViewField_tool_tip.Size = New System.Drawing.Size(198, 24)
        Me.LayoutViewField_tool_tip.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutViewField_tool_tip.TextVisible = False
        '
        'LayoutViewColumn_downloadable
        '
        Me.LayoutViewColumn_downloadable.Caption = "formato"
        Me.LayoutViewColumn_downloadable.ColumnEdit = Me.RepositoryItemHyperLinkEdit2
        Me.LayoutViewColumn_downloadable.FieldName = "LayoutViewColumn_downloadable"
        Me.LayoutViewColumn_downloadable.LayoutViewField = Me.LayoutViewField_downloadable
        Me.LayoutViewColumn_downloadable.Name = "LayoutViewColumn_downloadable"
        Me.LayoutViewColumn_downloadable.OptionsColumn.AllowMove = False
        Me.LayoutViewColumn_downloadable.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[False]
        Me.LayoutViewColumn_downloadable.OptionsColumn.ReadOnly = True
        Me.LayoutViewColumn_downloadable.OptionsFilter.AllowAutoFilter = False
        Me.LayoutViewColumn_downloadable.OptionsFilter.AllowFilter = False
        Me.LayoutViewColumn_downloadable.UnboundExpression = "TextFromValueImmediate(thumbnail,msg)"
        Me.LayoutViewColumn_downloadable.UnboundType = DevExpress.Data.UnboundColumnType.[String]
        '
        'RepositoryItemHyperLinkEdit2
        '
        Me.RepositoryItemHyperLinkEdit2.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit2.Name = "RepositoryItemHyperLinkEdit2"
        Me.LayoutViewField_downloadable.EditorPreferredWidth = 53
        Me.LayoutViewField_downloadable.Location = New System.Drawing.Point(198, 53)
        Me.LayoutViewField_downloadable.Name = "LayoutViewField_downloadable"
        Me.LayoutViewField_downloadable.Size = New System.Drawing.Size(57, 24)
        Me.LayoutViewField_downloadable.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutViewField_downloadable.TextVisible = False
        '
        'LayoutViewColumn_estensione
        '
        Me.LayoutViewColumn_estensione.Caption = "LayoutViewColumn_estensione"
        Me.LayoutViewColumn_estensione.FieldName = "Versión de la actualización"
        Me.LayoutViewColumn_estensione.LayoutViewField = Me.LayoutViewField_estensione
        Me.LayoutViewColumn_estensione.Name = "LayoutViewColumn_estensione"
        Me.LayoutViewColumn_estensione.OptionsColumn.AllowEdit = False
        Me.LayoutViewColumn_estensione.OptionsColumn.AllowFocus = False
        Me.LayoutViewColumn_estensione.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutViewColumn_estensione.OptionsColumn.ReadOnly = True
        Me.LayoutViewColumn_estensione.OptionsFilter.AllowAutoFilter = False
        Me.LayoutViewColumn_estensione.OptionsFilter.AllowFilter = False
        Me.LayoutViewField_estensione.EditorPreferredWidth = 251
        Me.LayoutViewField_estensione.Location = New System.Drawing.Point(0, 101)
        Me.LayoutViewField_estensione.Name = "LayoutViewField_estensione"
        Me.LayoutViewField_estensione.Size = New System.Drawing.Size(255, 24)
        Me.LayoutViewField_estensione.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutViewField_estensione.TextVisible = False
        '
        'LayoutViewColumn_dimensione
        '
        Me.LayoutViewColumn_dimensione.Caption = "LayoutViewColumn_dimensione"
        Me.LayoutViewColumn_dimensione.FieldName = "ExpirationDate"
        Me.LayoutViewColumn_dimensione.LayoutViewField = Me.LayoutViewField_dimensione
        Me.LayoutViewColumn_dimensione.Name = "LayoutViewColumn_dimensione"
        Me.LayoutViewColumn_dimensione.OptionsColumn.ReadOnly = True
        Me.LayoutViewField_dimensione.EditorPreferredWidth = 10
        Me.LayoutViewField_dimensione.Location = New System.Drawing.Point(0, 0)
        Me.LayoutViewField_dimensione.Name = "LayoutViewField_dimensione"
        Me.LayoutViewField_dimensione.Size = New System.Drawing.Size(259, 165)
        Me.LayoutViewField_dimensione.TextSize = New System.Drawing.Size(107, 20)
        '
        'LayoutViewColumn_contenuto
        '
        Me.LayoutViewColumn_contenuto.Caption = "Contenuto"
        Me.LayoutViewColumn_contenuto.CustomizationCaption = "LayoutViewColumn_contenuto"
        Me.LayoutViewColumn_contenuto.FieldName = "Version"
        Me.LayoutViewColumn_contenuto.LayoutViewField = Me.LayoutViewField_contenuto
        Me.LayoutViewColumn_contenuto.Name = "LayoutViewColumn_contenuto"
        Me.LayoutViewColumn_contenuto.OptionsColumn.AllowEdit = False
        Me.LayoutViewColumn_contenuto.OptionsColumn.ReadOnly = True
        Me.LayoutViewField_contenuto.EditorPreferredWidth = 50
        Me.LayoutViewField_contenuto.Location = New System.Drawing.Point(0, 125)
        Me.LayoutViewField_contenuto.Name = "LayoutViewField_contenuto"
        Me.LayoutViewField_contenuto.Size = New System.Drawing.Size(131, 24)
        Me.LayoutViewField_contenuto.TextSize = New System.Drawing.Size(72, 13)
        '
        'LayoutViewColumn_data
        '
        Me.LayoutViewColumn_data.Caption = "data"
        Me.LayoutViewColumn_data.FieldName = "Release_Date"
        Me.LayoutViewColumn_data.LayoutViewField = Me.LayoutViewField_data
        Me.LayoutViewColumn_data.Name = "LayoutViewColumn_data"
        Me.LayoutViewColumn_data.OptionsColumn.AllowEdit = False
        Me.LayoutViewColumn_data.OptionsColumn.ReadOnly = True
        Me.LayoutViewField_data.EditorPreferredWidth = 44
        Me.LayoutViewField_data.Location = New System.Drawing.Point(131, 125)
        Me.LayoutViewField_data.Name = "LayoutViewField_data"
        Me.LayoutViewField_data.Size = New System.Drawing.Size(124, 24)
        Me.LayoutViewField_data.TextSize = New System.Drawing.Size(71, 13)
        '
        'LayoutViewColumn_descrizione
        '
        Me.LayoutViewColumn_descrizione.Caption = "Motivazione"
        Me.LayoutViewColumn_descrizione.FieldName = "Instalado"
        Me.LayoutViewColumn_descrizione.LayoutViewField = Me.LayoutViewField_descrizione
        Me.LayoutViewColumn_descrizione.Name = "LayoutViewColumn_descrizione"
        Me.LayoutViewField_descrizione.EditorPreferredWidth = 164
        Me.LayoutViewField_descrizione.Location = New System.Drawing.Point(0, 149)
        Me.LayoutViewField_descrizione.Name = "LayoutViewField_descrizione"
        Me.LayoutViewField_descrizione.Size = New System.Drawing.Size(255, 24)
        Me.LayoutViewField_descrizione.TextSize = New System.Drawing.Size(82, 13)
        '
        'LayoutViewField_posizione
        '
        Me.LayoutViewField_posizione.CustomizationFormText = "del prodotto"
        Me.LayoutViewField_posizione.GroupBordersVisible = False
        Me.LayoutViewField_posizione.HeaderButtonsLocation = DevExpress.Utils.GroupElementLocation.AfterText
        Me.LayoutViewField_posizione.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutViewField_miniatura, Me.LayoutViewField_short_name, Me.LayoutViewField_selezione, Me.LayoutViewField_cartaOrdine, Me.LayoutViewField_imgPreview, Me.LayoutViewField_tool_tip, Me.LayoutViewField_documento, Me.LayoutViewField_downloadable, Me.LayoutViewField_estensione, Me.LayoutViewField_contenuto, Me.LayoutViewField_data, Me.LayoutViewField_descrizione})
        Me.LayoutViewField_posizione.Name = "LayoutViewField_posizione"
        Me.LayoutViewField_posizione.OptionsItemText.TextToControlDistance = 5
        Me.LayoutViewField_posizione.Text = "del prodotto"
        '
        'DownloadSatellitesXtraUserControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridControl_prodotti_downl)
        Me.Name = "DownloadSatellitesXtraUserControl"
        Me.Size = New System.Drawing.Size(685, 297)
        CType(Me.GridControl_prodotti_downl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutView_prodotti_downl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_miniatura, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMemoEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_short_name, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_editKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_selezione, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_documento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_cartaOrdine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_imgPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_nome_da_visualizzare, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_tool_tip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_downloadable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_estensione, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_dimensione, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_contenuto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_data, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_descrizione, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutViewField_posizione, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region


End Class
End Namespace
