Imports System.Globalization
Imports System.Threading
Imports Xunit

''' <summary>
''' xUnit hands every class in the Tickets collection one shared TicketDatabase through the
''' constructor. Each test creates its own cash, so the tests stay apart by cash ID.
''' </summary>
<Collection("Tickets")>
Public Class BongsTests

    Private ReadOnly db As TicketDatabase

    Public Sub New(db As TicketDatabase)
        Me.db = db
        ' Swedish culture gives the decimal comma that WholeQuantitiesLoseTheirDecimals expects in
        ' "1,5".
        Thread.CurrentThread.CurrentCulture = New CultureInfo("sv-SE")
    End Sub

    Private Shared Function Row(article As Integer, description As String, quantity As Decimal, device As String) As Tuple(Of Integer, String, Decimal, String)
        Return Tuple.Create(article, description, quantity, device)
    End Function

    <Fact>
    Public Sub CreateGroupsWaitingRowsIntoTicketsByDeviceTypeAndPrinter()
        ' Device A's coffee goes to Bar and its two cold burgers share one kitchen ticket. The hot
        ' steak gets a second kitchen ticket, and device B's coffee gets its own Bar ticket. That
        ' makes four tickets ordered Bar, Kok, Kok, Bar, with the third one hot.
        Dim cashID = db.NewCash(5,
                                Row(db.Coffee, "Kaffe", 2D, "A"),
                                Row(db.Burger, "Burgare" & vbCrLf & "utan lök", 1D, "A"),
                                Row(db.Burger, "Burgare", 1D, "A"),
                                Row(db.Steak, "Biff", 1D, "A"),
                                Row(db.Coffee, "Kaffe", 1D, "B"))
        ' An empty printer name keeps each category's own printer, unlike "Disken" in a later
        ' test.
        Dim created = BelvoDex.Valnonia.Bongs.Create(db.ConnectionString, cashID, "")

        Assert.Equal(4, created.Count)
        Dim bongs = db.Query("SELECT ID, PrinterWord, Hot, DeviceToken, Category, TableNumber FROM BongTable WHERE CashID=@p0 ORDER BY ID", cashID)
        Assert.Equal(New String() {"Bar", "Kok", "Kok", "Bar"}, bongs.Rows.Cast(Of DataRow).Select(Function(b) CStr(b("PrinterWord"))).ToArray())
        Assert.Equal(New String() {"A", "A", "A", "B"}, bongs.Rows.Cast(Of DataRow).Select(Function(b) CStr(b("DeviceToken"))).ToArray())
        Assert.True(CBool(bongs.Rows(2)("Hot")))
        ' created lists the tickets in the same order as their IDs.
        Assert.Equal(CLng(bongs.Rows(0)("ID")), created(0).ID)
        ' Both burgers share the kitchen's cold ticket; the kitchen keeps the full text with the note.
        Dim kitchenRows = db.Query("SELECT Description FROM BongRowsTable WHERE BongID=@p0 ORDER BY ID", bongs.Rows(1)("ID"))
        Assert.Equal(2, kitchenRows.Rows.Count)
        Assert.Equal("Burgare" & vbCrLf & "utan lök", kitchenRows.Rows(0)("Description"))

        ' The cash rows are marked done and keep only their first line.
        Dim cashRows = db.Query("SELECT BongStatus, Description FROM CashRowsTable WHERE CashID=@p0 ORDER BY ID", cashID)
        ' NewCash stores every row with BongStatus 1, and Create moves each of them to 2.
        Assert.All(cashRows.Rows.Cast(Of DataRow), Sub(r) Assert.Equal(2, CInt(r("BongStatus"))))
        Assert.Equal("Burgare", cashRows.Rows(1)("Description"))
        ' With no row waiting any more, a second Create for the same cash throws
        ' CreateBongsException.
        Assert.Throws(Of BelvoDex.Valnonia.CreateBongsException)(Function() BelvoDex.Valnonia.Bongs.Create(db.ConnectionString, cashID, ""))
    End Sub

    <Fact>
    Public Sub EachTicketStoresTheQuantityOfItsOwnRows()
        ' Rows of the same article and device add up. Coffee 2 + 1 makes one Bar ticket of 3, and
        ' the burger makes one kitchen ticket of 1.
        Dim cashID = db.NewCash(6, Row(db.Coffee, "Kaffe", 2D, "F"), Row(db.Coffee, "Kaffe", 1D, "F"), Row(db.Burger, "Burgare", 1D, "F"))
        BelvoDex.Valnonia.Bongs.Create(db.ConnectionString, cashID, "")
        Dim bongs = db.Query("SELECT Quantity FROM BongTable WHERE CashID=@p0 ORDER BY ID", cashID)
        Assert.Equal(New Decimal() {3D, 1D}, bongs.Rows.Cast(Of DataRow).Select(Function(b) CDec(b("Quantity"))).ToArray())
    End Sub

    <Fact>
    Public Sub AnotherPrinterGivenTakesTheTicketsOfEveryCategory()
        Dim cashID = db.NewCash(7, Row(db.Coffee, "Kaffe", 1D, ""), Row(db.Burger, "Burgare", 1D, ""))
        Dim created = BelvoDex.Valnonia.Bongs.Create(db.ConnectionString, cashID, "Disken")
        ' Drink and food stay apart by type, both on the printer given.
        Assert.Equal(2, created.Count)
        Dim printers = db.Query("SELECT DISTINCT PrinterWord FROM BongTable WHERE CashID=@p0", cashID)
        Assert.Equal("Disken", printers.Rows.Cast(Of DataRow).Single()("PrinterWord"))
    End Sub

    <Fact>
    Public Sub CreateForAnUnknownCashFails()
        ' 999999 is never made by NewCash, so no cash matches it.
        Assert.ThrowsAny(Of Exception)(Function() BelvoDex.Valnonia.Bongs.Create(db.ConnectionString, 999999, ""))
    End Sub

    <Fact>
    Public Sub PreviewDrawsTheTicketIntoThePictureBox()
        Dim cashID = db.NewCash(9, Row(db.Burger, "Burgare", 2D, "C"))
        Dim bongID = BelvoDex.Valnonia.Bongs.Create(db.ConnectionString, cashID, "").Single().ID
        Dim box As New PictureBox With {.Width = 300, .Height = 400}
        BelvoDex.Valnonia.Bongs.Preview(db.ConnectionString, bongID, box)
        Dim image As Bitmap = CType(box.Image, Bitmap)
        Dim ink As Integer = 0
        ' Every second pixel in each direction is sampled, and a sample whose red is below 128
        ' counts as ink. More than 50 such samples means text was drawn rather than a blank image.
        For y = 0 To image.Height - 1 Step 2
            For x = 0 To image.Width - 1 Step 2
                If image.GetPixel(x, y).R < 128 Then ink += 1
            Next
        Next
        Assert.True(ink > 50, "nothing drawn")
        Assert.Throws(Of Exception)(Sub() BelvoDex.Valnonia.Bongs.Preview(db.ConnectionString, 999999, box))
    End Sub

    <Fact>
    Public Sub PrintSendsTheTicketToItsPrinter()
        ' Printing before this moment is ignored, so only this test's tickets are counted.
        Dim since As Date = Date.Now
        Dim bongID = BelvoDex.Valnonia.Bongs.Create(db.ConnectionString, db.NewCash(11, Row(db.Steak, "Biff", 1D, "D")), "").Single().ID
        Assert.True(BelvoDex.Valnonia.Bongs.Print(db.ConnectionString, bongID))
        ' The kitchen's printer "Kok" is not installed and no hot printer is set, so both tickets of the hot dish go to the default printer.
        Dim tickets = PrintedTexts(since, $"Bord 11{vbLf}{bongID} - ", 2)
        Assert.Equal(2, tickets.Count)
        ' The quantity 1 is printed without decimals, on the same line as the article and just
        ' after a line break.
        Assert.All(tickets, Sub(ticket) Assert.Contains(vbLf & "1 Biff" & vbLf, ticket))
        Assert.Throws(Of Exception)(Function() BelvoDex.Valnonia.Bongs.Print(db.ConnectionString, 999999))
    End Sub

    <Fact>
    Public Sub WholeQuantitiesLoseTheirDecimals()
        Assert.Equal("2", BelvoDex.Valnonia.Bongs.DecimalToIntegerIfNoDecimal(2D))
        ' 2.0D keeps one decimal place in its scale yet still gives "2", so the whole-number check
        ' is on the value and not on how the decimal was written.
        Assert.Equal("2", BelvoDex.Valnonia.Bongs.DecimalToIntegerIfNoDecimal(2.0D))
        ' A fraction keeps its digits and uses the current culture's comma.
        Assert.Equal("1,5", BelvoDex.Valnonia.Bongs.DecimalToIntegerIfNoDecimal(1.5D))
    End Sub

End Class
