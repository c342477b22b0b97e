Imports BelvoDex.Data
Imports Xunit

<Trait("Category", "Database")>
Public Class TableTests

    Shared Sub New()
        TestDatabase.Create("BelvoDexDataTests", "CashTable")
    End Sub

    <Fact>
    Public Sub CashTableInsertReadsBackIdentityThenUpdatesAndDeletesByIt()
        Dim table As New CashTable
        Dim first = table.Insert(New CashTable.Model With {.Total = 125.5D, .UserName = "Anna"})
        Dim second = table.Insert(New CashTable.Model With {.Total = 10D})
        Assert.True(first.ID > 0)
        Assert.NotEqual(first.ID, second.ID)
        Assert.Equal("Anna", table.Get(first.ID).UserName)

        first.Total = 99D
        table.Update(first)
        Assert.Equal(99D, table.Get(first.ID).Total.Value)
        Assert.Equal(10D, table.Get(second.ID).Total.Value)

        table.Delete(first.ID)
        Assert.Null(table.Get(first.ID))
        Assert.Single(table.Get("ID = " & second.ID))
    End Sub

End Class
