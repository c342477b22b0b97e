''' <summary>
''' Supplies the connection settings for the Visma.net integration, reading company id, access token
''' and base address from the current user's registry and writing the token back there.
''' </summary>
Public Class Auth

	''' <summary>
	''' Fills the version segment of the fallback base address, so 1 gives a path ending in v1.
	''' </summary>
	Const API_VERSION As Int16 = 1

	Public Shared ReadOnly Property Client_Id As String
		Get
			Return "YOUR_CLIENT_ID"
		End Get
	End Property


	Public Shared ReadOnly Property Client_Secret As String
		Get
			Return "YOUR_CLIENT_SECRET"
		End Get
	End Property

	Public Shared ReadOnly Property CompanyId As String
		Get
			' Yields an empty string when the value is absent.
			Return My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BelvoDex\Integration\Visma NET\Connection", "CompanyId", "")
		End Get
	End Property

	Public Shared Property AccessToken As String
		Get
			Return My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BelvoDex\Integration\Visma NET\Connection", "AccessToken", "")
		End Get
		Set
			' Registry.SetValue creates the key if it does not exist.
			My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\BelvoDex\Integration\Visma NET\Connection", "AccessToken", Value)
		End Set
	End Property

	Public Shared ReadOnly Property BaseUrl As String
		Get
			' Only a missing value falls back. A stored empty string is returned as is.
			Return If(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\BelvoDex\Integration\Visma NET\Connection", "BaseUrl", Nothing), $"https://integration.visma.net/API/controller/api/v{API_VERSION}/")
		End Get
	End Property

	Public Shared ReadOnly Property AuthUrl As String
		Get
			Return "https://integration.visma.net/API"
		End Get
	End Property

End Class
