' Stands in for the Personalkollen staff-scheduling service's sales API (a remote service, not to be had here) on 127.0.0.1.
' POST <base>sales/ with "Authorization: Token <token>" takes one sale as the till sends it (uid, sale_time, items, payments)
' and keeps it in sales.json in its folder: 201 Created with the sale; 401 for another token; 400 for a sale without uid or
' items, or one whose uid is already kept.
Imports System.Net

Public Class Server
    Inherits HttpStandIn

    Private ReadOnly myToken As String

    Public Sub New(baseUrl As String, folder As String, token As String)
        MyBase.New(baseUrl, folder)
        myToken = token
    End Sub

    Protected Overrides Function Answer(request As HttpListenerRequest, text As String, response As HttpListenerResponse) As Byte()
        If request.HttpMethod <> "POST" OrElse Not request.Url.AbsolutePath.EndsWith("/sales/") Then Return JsonAnswer(response, 404, New With {.detail = "Not found."})
        If request.Headers("Authorization") <> "Token " & myToken Then Return JsonAnswer(response, 401, New With {.detail = "Invalid token."})
        Dim sale = TryCast(json.DeserializeObject(text), Dictionary(Of String, Object))
        Dim sales = Load("sales")
        If sale Is Nothing OrElse CStr(Member(sale, "uid")) = "" OrElse TryCast(Member(sale, "items"), IList) Is Nothing OrElse
           sales.Exists(Function(s) CStr(Member(s, "uid")) = CStr(Member(sale, "uid"))) Then
            Return JsonAnswer(response, 400, New With {.detail = "Invalid sale."})
        End If
        sales.Add(sale)
        Save("sales", sales)
        Return JsonAnswer(response, 201, sale)
    End Function

End Class
