Partial Class ArticleUserControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents SplitContainerNameHeadingLabel As System.Windows.Forms.SplitContainer
    Friend WithEvents NameHeadingLabel As System.Windows.Forms.Label
    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents SellPriceLabel As System.Windows.Forms.Label
    Friend WithEvents PurchaseLabel As System.Windows.Forms.Label
    Friend WithEvents NumberLabel As System.Windows.Forms.Label
    Friend WithEvents NumberTextBox As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents PurchasePriceNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents BarCodeLabel As System.Windows.Forms.Label
    Friend WithEvents BarCodeTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents RoundedUltraPanel As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents CreatedLabel As System.Windows.Forms.Label
    Friend WithEvents LastSaleLabel As System.Windows.Forms.Label
    Friend WithEvents ModifiedLabel As System.Windows.Forms.Label
    Friend WithEvents UnitUltraComboEditor As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents CreatedDateLabel As System.Windows.Forms.Label
    Friend WithEvents ModifiedDateLabel As System.Windows.Forms.Label
    Friend WithEvents LastSaleDateLabel As System.Windows.Forms.Label
    Friend WithEvents GroupUltraComboEditor As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents SalesAccountNumberLabel As System.Windows.Forms.Label
    Friend WithEvents VatAddProcentLabel As System.Windows.Forms.Label
    Friend WithEvents TaxLabel As System.Windows.Forms.Label
    Friend WithEvents SaleAccountLabel As System.Windows.Forms.Label
    Friend WithEvents InfoUltraGroupBox As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents SellPriceInclNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents GroupLabel As System.Windows.Forms.Label
    Friend WithEvents UnitContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UnitShowListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnitDeleteThisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockLabel As System.Windows.Forms.Label
    Friend WithEvents StockQuantityUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents CampaignPriceUltraNumericEditor As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents CampaignEndDateUltraDateTimeEditor As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents CampaignStartDateUltraDateTimeEditor As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents FilterGrid As BelvoDex.FilterGrid
    Friend WithEvents BarCodeContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CreateEAN13CodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BarCodeCutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
