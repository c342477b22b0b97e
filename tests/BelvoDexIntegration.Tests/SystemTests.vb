Imports System.IO
Imports System.Xml.Serialization
Imports Xunit

Public Class SystemTests

    <Fact>
    Public Sub SettingsRoundTripThroughXml()
        Dim settings As New BelvoDex.Integration.System With {.Type = BelvoDex.Integration.System.Types.VismaAdministration}
        settings.VismaAdministration = New BelvoDex.Integration.System.VismaAdministrationClass With {.CompanyName = "Ab", .CustomerNumber = "1001"}
        ' The settings object is written to a string and read back through the same XmlSerializer.
        Dim serializer As New XmlSerializer(GetType(BelvoDex.Integration.System))
        Dim writer As New StringWriter()
        serializer.Serialize(writer, settings)
        Dim back = CType(serializer.Deserialize(New StringReader(writer.ToString())), BelvoDex.Integration.System)
        Assert.Equal(BelvoDex.Integration.System.Types.VismaAdministration, back.Type)
        Assert.Equal("1001", back.VismaAdministration.CustomerNumber)
        ' DynamicsNAV was never set, so it must come back as Nothing rather than as an empty
        ' object.
        Assert.Null(back.DynamicsNAV)
    End Sub

End Class
