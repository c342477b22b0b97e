Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The shop item list read from the NAV stand-in through the Shop_Item_Card page.</summary>
Public Class DataTests
    Implements IClassFixture(Of NavServerFixture)

    Public Sub New(nav As NavServerFixture)
        NavServerFixture.SetValue("Integration\Dynamics NAV\WebServices\Names", "Item_Card", "Shop_Item_Card")
        Data.Initilize()
    End Sub

    <Fact>
    Public Sub ShopItems_AreTheUnblockedShopItems_ByEachFilter()
        ' FetchSize is 2: three items come in pages of 2, 1 and an empty one.
        Assert.Equal({"1000", "1003", "1004"}, Data.GetShopItemList().Select(Function(i) i.No))
        Assert.Equal("Bakhjul", Data.GetShopItemList("1003").Single().Description)
        Assert.Empty(Data.GetShopItemList("1001"))
        Assert.Equal({"1003"}, Data.GetShopItemList(Nothing, ">2021-01-01").Select(Function(i) i.No))
    End Sub
End Class
