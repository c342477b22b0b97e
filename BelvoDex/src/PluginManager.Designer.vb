<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PluginManager
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.PluginsListView = New System.Windows.Forms.ListView()
        Me.NameColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.DescriptionColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.AuthorColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.ProviderColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.VersionColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.HeaderLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'PluginsListView
        '
        Me.PluginsListView.CheckBoxes = True
        Me.PluginsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumnHeader, Me.DescriptionColumnHeader, Me.AuthorColumnHeader, Me.ProviderColumnHeader, Me.VersionColumnHeader})
        Me.PluginsListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PluginsListView.FullRowSelect = True
        Me.PluginsListView.Name = "PluginsListView"
        Me.PluginsListView.TabIndex = 1
        Me.PluginsListView.View = System.Windows.Forms.View.Details
        '
        'NameColumnHeader
        '
        Me.NameColumnHeader.Text = "Namn"
        Me.NameColumnHeader.Width = 180
        '
        'DescriptionColumnHeader
        '
        Me.DescriptionColumnHeader.Text = "Beskrivning"
        Me.DescriptionColumnHeader.Width = 320
        '
        'AuthorColumnHeader
        '
        Me.AuthorColumnHeader.Text = "Utvecklare"
        Me.AuthorColumnHeader.Width = 140
        '
        'ProviderColumnHeader
        '
        Me.ProviderColumnHeader.Text = "Leverantör"
        Me.ProviderColumnHeader.Width = 140
        '
        'VersionColumnHeader
        '
        Me.VersionColumnHeader.Text = "Version"
        Me.VersionColumnHeader.Width = 80
        '
        'HeaderLabel
        '
        Me.HeaderLabel.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderLabel.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.HeaderLabel.Name = "HeaderLabel"
        Me.HeaderLabel.Size = New System.Drawing.Size(600, 32)
        Me.HeaderLabel.TabIndex = 0
        Me.HeaderLabel.Text = "Pluggar (markerade är aktiva)"
        '
        'PluginManager
        '
        Me.Controls.Add(Me.PluginsListView)
        Me.Controls.Add(Me.HeaderLabel)
        Me.Name = "PluginManager"
        Me.Size = New System.Drawing.Size(600, 400)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PluginsListView As System.Windows.Forms.ListView
    Friend WithEvents NameColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents DescriptionColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents AuthorColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents ProviderColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents VersionColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents HeaderLabel As System.Windows.Forms.Label

End Class
