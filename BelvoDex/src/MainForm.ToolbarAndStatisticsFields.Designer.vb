Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents UltraStatusBar1 As Infragistics.Win.UltraWinStatusBar.UltraStatusBar

    Friend WithEvents UltraToolbarsManager1 As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents MainForm_Fill_Panel As System.Windows.Forms.Panel


    Friend WithEvents ButtonContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ButtonChangePopUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonRemovePopUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UltraTabPageControl14 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents ReceiptPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents AlphaPanel1 As Design.AlphaPanel
    Friend WithEvents UltraGridExcelExporter1 As Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
    Friend WithEvents TerminalIpLabel As System.Windows.Forms.Label
    Friend WithEvents TerminalStatusLabel As System.Windows.Forms.Label
    Friend WithEvents TerminalStatusHeaderLabel As System.Windows.Forms.Label
    Friend WithEvents UsersContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents UserAddToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UserRemoveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UserPropertiesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonMacroToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ButtonCopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonPasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonCutToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ButtonToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatUltraTabPageControl As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Private WithEvents UltraChart1 As Infragistics.Win.UltraWinChart.UltraChart
    Friend WithEvents StatFromDateUltraCalendarCombo As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents UltraCalendarLook1 As Infragistics.Win.UltraWinSchedule.UltraCalendarLook
    Friend WithEvents StatToDateUltraCalendarCombo As Infragistics.Win.UltraWinSchedule.UltraCalendarCombo
    Friend WithEvents StatisticsRoundedUltraPanel As Infragistics.Win.Misc.UltraPanel

    Friend WithEvents _MainForm_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _MainForm_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _MainForm_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _MainForm_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents StatUltraGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents StatCompareUltraComboEditor As Infragistics.Win.UltraWinEditors.UltraComboEditor
    Friend WithEvents StatisticsChartContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopyChartToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatChartNoDataLabel As System.Windows.Forms.Label
    Friend WithEvents BarCodeReaderSerialPort As Pos.BarCodeReaderSerialPort
    Friend WithEvents BarCodeAdvanceSettingsLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents BarCodeScannerInfoLabel As System.Windows.Forms.Label
    Friend WithEvents DisplayPortLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents XentaSetEnglishAtNewRecieptCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents StockAccountNameUltraTextEditor As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
