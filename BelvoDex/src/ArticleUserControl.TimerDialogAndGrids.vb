' Declares the article control's event-bound timer, dialog and two grids, whose events methods can
' handle through Handles clauses.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports BelvoDex.Integration
Imports BelvoDex.Framework.UI.Images
Imports BelvoDex.CashGuard
Imports System.Timers

Partial Public Class ArticleUserControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' This timer raises Elapsed on a thread-pool thread unless SynchronizingObject is set, so its
    ''' handlers must marshal any control access.
    ''' </summary>
    Private WithEvents SyncMessageTimer As System.Timers.Timer


    Private WithEvents myCombiAddByBarCodeDialog As CombiAddByBarCodeDialog


    Private WithEvents IdentifierGrid As EditGrid
    Private WithEvents VariantGrid As EditGrid
End Class
