Imports System.Net
Imports System.Web.Script.Serialization

''' <summary>
''' REST client for Clock, whose categories and products Sync.SyncClock brings into the BelvoDex database. The service
''' address is the registry value BaseUrl under Integration\Clock; the lists are read as JSON arrays from
''' BaseUrl + "categories" and BaseUrl + "products", and product images from BaseUrl + "product_img/" + image.
''' </summary>
Public Class Clock

    Public Class Category
        Public Property id As String = ""
        Public Property vat As Integer
        Public Property name_sw As String = ""
    End Class

    Public Class Product
        Public Property id As String = ""
        Public Property status As String = ""
        Public Property name_sw As String = ""
        Public Property price As String = "0"
        Public Property cat_id As String = ""
        Public Property image As String = ""
    End Class

    Public Shared ReadOnly Property BaseUrl As String
        Get
            Dim url As String = CStr(Core.Tools.GetRegistryValue("BaseUrl", "", "Integration\Clock", "BelvoDex"))
            Return If(url.EndsWith("/"), url, url & "/")
        End Get
    End Property

    Public Function GetCategories() As List(Of Category)
        Return GetList(Of Category)("categories")
    End Function

    Public Function GetProducts() As List(Of Product)
        Return GetList(Of Product)("products")
    End Function

    Private Function GetList(Of T)(resource As String) As List(Of T)
        Using client As New WebClient
            client.Encoding = System.Text.Encoding.UTF8
            client.Headers.Add("Accept", "application/json")
            Dim json As String = client.DownloadString(BaseUrl & resource)
            Globals.JsonLogg(json, "Clock " & resource)
            Return New JavaScriptSerializer With {.MaxJsonLength = Int32.MaxValue - 3}.Deserialize(Of List(Of T))(json)
        End Using
    End Function
End Class
