Imports System.IO
Imports Xunit

Public Class StarTSP100Tests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder, named uniquely by a GUID, so tests never see
    ''' another's files.
    ''' </summary>
    Private ReadOnly myDevices As String = Path.Combine(Path.GetTempPath(), "StarIO-tests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' STARIO_DEVICES points the printer code at this folder. The TSP143 subfolder makes that
        ' port exist, while "Missing" has none.
        Environment.SetEnvironmentVariable("STARIO_DEVICES", myDevices)
        Directory.CreateDirectory(Path.Combine(myDevices, "TSP143"))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes each instance after its test; the variable is cleared, and the folder is
        ' deleted with its files.
        Environment.SetEnvironmentVariable("STARIO_DEVICES", Nothing)
        Directory.Delete(myDevices, True)
    End Sub

    Private Function StatusWith(words As String) As BelvoDex.Pos.StarTSP100.Status
        ' The status words are written before each call, so every call reads the file afresh.
        File.WriteAllText(Path.Combine(myDevices, "TSP143", "status"), words)
        Return CType(New BelvoDex.Pos.StarTSP100("TSP143").GetStatus(), BelvoDex.Pos.StarTSP100.Status)
    End Function

    <Fact>
    Public Sub StatusFollowsThePrinter()
        Assert.Equal(BelvoDex.Pos.StarTSP100.Status.Ok, StatusWith(""))
        Assert.Equal(BelvoDex.Pos.StarTSP100.Status.Empty, StatusWith("paperempty"))
        ' An open cover wins over empty paper.
        Assert.Equal(BelvoDex.Pos.StarTSP100.Status.LowerdoorIsOpen, StatusWith("coveropen paperempty"))
        Assert.Equal(BelvoDex.Pos.StarTSP100.Status.PrinterIsOffline, StatusWith("offline"))
        ' A port without a folder gives the string "4" from GetStatus instead of a Status value.
        Assert.Equal("4", New BelvoDex.Pos.StarTSP100("Missing").GetStatus())
    End Sub

    <Fact>
    Public Sub OpenCashDrawerSendsTheDrawerByte()
        Assert.True(New BelvoDex.Pos.StarTSP100("TSP143").OpenCashDrawer())
        ' The one byte the drawer command writes is compared exactly with output.bin.
        Assert.Equal(New Byte() {28}, File.ReadAllBytes(Path.Combine(myDevices, "TSP143", "output.bin")))
        Assert.Throws(Of StarMicronics.StarIO.PortException)(Function() New BelvoDex.Pos.StarTSP100("Missing").OpenCashDrawer())
    End Sub

    <Fact>
    Public Sub ResetIsFalseOnlyWhenNoPortOpens()
        Assert.True(New BelvoDex.Pos.StarTSP100("TSP143").Reset())
        ' Reset is False for the port that has no folder.
        Assert.False(New BelvoDex.Pos.StarTSP100("Missing").Reset())
    End Sub

End Class
