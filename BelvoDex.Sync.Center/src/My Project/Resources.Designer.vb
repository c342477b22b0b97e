' The strongly typed My.Resources module for My Project\Resources.resx: the images and the sp_sync_* T-SQL scripts Sync.TablesAndStoredProcedures.vb runs.
Option Strict On
Option Explicit On

Namespace My.Resources

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("BelvoDex.Sync.Center.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property required_16px() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("required_16px", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property synkme() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("synkme", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sp_sync_dropAll() As String
            Get
                Return ResourceManager.GetString("sp_sync_dropAll", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sp_sync_AccountTable_type() As String
            Get
                Return ResourceManager.GetString("sp_sync_AccountTable_type", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sp_sync_AccountTable() As String
            Get
                Return ResourceManager.GetString("sp_sync_AccountTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sp_sync_PricesToArticlesTable_Type() As String
            Get
                Return ResourceManager.GetString("sp_sync_PricesToArticlesTable_Type", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sp_sync_PricesToArticlesTable() As String
            Get
                Return ResourceManager.GetString("sp_sync_PricesToArticlesTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sp_sync_ArticlesTable_Type() As String
            Get
                Return ResourceManager.GetString("sp_sync_ArticlesTable_Type", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sp_sync_ArticlesTable() As String
            Get
                Return ResourceManager.GetString("sp_sync_ArticlesTable", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sp_sync_CustomersTable_Type() As String
            Get
                Return ResourceManager.GetString("sp_sync_CustomersTable_Type", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property sp_sync_CustomersTable() As String
            Get
                Return ResourceManager.GetString("sp_sync_CustomersTable", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
