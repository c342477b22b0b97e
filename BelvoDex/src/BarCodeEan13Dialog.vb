Imports BelvoDex.Core

''' <summary>
''' The prefix of the EAN-13 codes the article form makes: two digits of country (73 when none is
''' stored) and six digits of company number, kept in the registry under Ean13.
''' </summary>
Public Class BarCodeEan13Dialog

    Private Sub BarCodeEan13Dialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim country As Integer = Tools.GetRegistryValue("Country", 0, "Ean13", "BelvoDex")
        CountryUltraNumericEditor.Value = If(country = 0, 73, country)
        SupplierUltraNumericEditor.Value = CInt(Tools.GetRegistryValue("Supplier", 0, "Ean13", "BelvoDex"))
    End Sub

    Private Sub OKUltraButton_Click(sender As Object, e As EventArgs) Handles OKUltraButton.Click
        Tools.SetRegistryValue("Country", CInt(If(CountryUltraNumericEditor.Value, 0)), "Ean13", "BelvoDex")
        Tools.SetRegistryValue("Supplier", CInt(If(SupplierUltraNumericEditor.Value, 0)), "Ean13", "BelvoDex")
    End Sub

End Class
