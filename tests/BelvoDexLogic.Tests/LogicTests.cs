/*
 * Receipts and the BelvoDex.Data tables are tested against a real database. The static constructor
 * rebuilds it once, before the first test runs. The tests share this database and delete nothing,
 * so each one inserts rows with its own article numbers, codes or receipt ID and looks up only
 * those.
 */
using System;
using System.Linq;
using BelvoDex.Data;
using Xunit;

namespace BelvoDex.Logic.Tests
{
    [Trait("Category", "Database")]
    public class LogicTests
    {
        static LogicTests()
        {
            TestDatabase.Create("BelvoDexLogicTests");
        }

        static CashRowsTable.Model Row(int rowID, int articleID, DateTime created) =>
            new CashRowsTable.Model { RowID = rowID, ArticleID = articleID, Description = "Row " + rowID, CreatedDateTime = created };

        [Fact]
        public void ReceiptGetReadsItsRowsInOrderAndItsPayments()
        {
            // Receipts.Insert and Update are left out: Mono's TransactionScope throws after the
            // commit with SqlClient (mono/mono#16440).
            var receipt = CashHead.Table.Insert(new CashTable.Model { Total = 50m });
            // Rows are inserted with RowID 2 before RowID 1, so getting 1, 2 back shows that Get
            // orders rows by RowID and not by insertion.
            foreach (var rowID in new[] { 2, 1 })
            {
                var row = Row(rowID, 7, DateTime.Today);
                row.CashID = receipt.ID;
                CashRows.Table.Insert(row);
            }
            CashPayments.Table.Insert(new CashPayTable.Model { CashID = receipt.ID });

            var back = Receipts.Get(receipt.ID);
            Assert.Equal(50m, back.Total);
            Assert.Equal(new int?[] { 1, 2 }, back.Rows.Select(r => r.RowID).ToArray());
            // Single needs exactly one payment, which holds because this is the only payment
            // linked to the new receipt ID.
            Assert.Equal(receipt.ID, back.Payments.Single().CashID);
        }

        [Fact]
        public void ArticleLastUsedDateIsThatOfItsNewestRow()
        {
            CashRows.Table.Insert(Row(1, 42, new DateTime(2020, 1, 1)));
            CashRows.Table.Insert(Row(1, 42, new DateTime(2019, 1, 1)));
            // The row for article 43 has the latest date of all, so it would change the result if
            // the lookup did not filter by article.
            CashRows.Table.Insert(Row(1, 43, new DateTime(2021, 1, 1)));
            Assert.Equal(new DateTime(2019, 1, 1), CashRows.GetArticleLastUsedDate(42));
        }

        [Fact]
        public void GetArticlesReadsEveryColumnAfterSettingMissingStockToZero()
        {
            Articles.Table.Insert(new ArticlesTable.Model { Number = "A-1", Description = "Kaffe", InStock = null });
            var article = Articles.GetArticles().Single(a => a.Number == "A-1");
            Assert.Equal("Kaffe", article.Description);
            // The article was inserted with InStock null and is read back as 0.
            Assert.Equal(0, article.InStock);
        }

        [Fact]
        public void LookupsByCodeFindTheirRowsWithQuotesInTheValue()
        {
            MagneticCards.Table.Insert(new MagneticCardTable.Model { CardData = ";O'Neil?", Balance = 100m });
            ArticleVariants.Table.Insert(new ArticleVariantTable.Model { ArticleNumber = "V'1", Description = "Röd" });
            Assert.Equal(100m, MagneticCards.GetCardByCardData(";O'Neil?").Balance);
            // A code that matches no card gives null rather than throwing.
            Assert.Null(MagneticCards.GetCardByCardData("other"));
            Assert.Equal("Röd", ArticleVariants.GetVariantByArticleNumber("V'1").Description);
        }
    }
}
