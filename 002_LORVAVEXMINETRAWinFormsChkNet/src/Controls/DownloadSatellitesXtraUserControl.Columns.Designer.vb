Namespace Controls
Partial Class DownloadSatellitesXtraUserControl
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Controles"
    Friend WithEvents GridControl_prodotti_downl As DevExpress.XtraGrid.GridControl
    Friend WithEvents LayoutView_prodotti_downl As DevExpress.XtraGrid.Views.Layout.LayoutView
    Friend WithEvents LayoutViewColumn_miniatura As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewField_miniatura As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewColumn_short_name As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents RepositoryItemMemoEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit
    Friend WithEvents LayoutViewField_short_name As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewColumn_editKey As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewField_editKey As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewColumn_selezione As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents RepositoryItemCheckEdit7 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents LayoutViewField_selezione As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewColumn_documento As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents RepositoryItemHyperLinkEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents LayoutViewField_documento As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewColumn_cartaOrdine As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents RepositoryItemHyperLinkEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents LayoutViewField_cartaOrdine As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewColumn_imgPreview As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents RepositoryItemPictureEdit8 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents LayoutViewField_imgPreview As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewColumn_nome_da_visualizzare As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents RepositoryItemHyperLinkEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents LayoutViewField_nome_da_visualizzare As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewColumn_tool_tip As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewField_tool_tip As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewColumn_downloadable As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents RepositoryItemHyperLinkEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents LayoutViewField_downloadable As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewColumn_estensione As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewField_estensione As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewColumn_dimensione As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewField_dimensione As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewColumn_contenuto As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewField_contenuto As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewColumn_data As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewField_data As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewColumn_descrizione As DevExpress.XtraGrid.Columns.LayoutViewColumn
    Friend WithEvents LayoutViewField_descrizione As DevExpress.XtraGrid.Views.Layout.LayoutViewField
    Friend WithEvents LayoutViewField_posizione As DevExpress.XtraGrid.Views.Layout.LayoutViewCard
#End Region
End Class
End Namespace
