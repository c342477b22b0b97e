/*
 * A shared test database is built by CompanyDatabase, and the Sie summary of one day's cash sales
 * is checked against it. xUnit creates a single CompanyDatabase for all SieTests tests through
 * IClassFixture and calls its Dispose after them, which removes the database. Each test calls
 * StoreReceipt, which writes one receipt head, its rows and one payment through SqlTable. It then
 * calls SalesAccounts for that day, which runs Sie.GetSalesAccounts2 with a CreatedDate filter.
 * Because every test shares the same tables, each uses its own day, so the filter keeps the other
 * tests' receipts out of its summary.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using BelvoDex.Core;
using Xunit;

namespace BelvoDex.Common.Tests
{
    /// <summary>
    /// A company database made with SqlDatabase.Create on the SQL Server stand-in (127.0.0.1:1433).
    /// </summary>
    public class CompanyDatabase : IDisposable
    {
        public const string DataSource = "(local)";
        public readonly string Name;
        public readonly string ConnectionString;

        public CompanyDatabase()
        {
            // A new GUID folder per instance keeps repeated runs from sharing files, and the short
            // GUID suffix in the database name does the same for the database itself.
            string folder = Path.Combine(Path.GetTempPath(), "BelvoDexCommonTests", Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(folder);
            var db = new SqlDatabase();
            // Create returns the database name, which Dispose later passes to Remove.
            Name = db.Create(DataSource, folder, "Sie " + Guid.NewGuid().ToString("N").Substring(0, 8), "sa", "BelvoDex1");
            ConnectionString = db.ConnectionString;

            var accounts = new SqlTable(ConnectionString, "AccountTable", true, "*", "", "", false);
            AddRow(accounts, "Number", 1910, "Name", "Kassa");
            AddRow(accounts, "Number", 2610, "Name", "Utgående moms 25%");
            AddRow(accounts, "Number", 3051, "Name", "Försäljning 25%");
            accounts.Save();
        }

        /// <summary>
        /// The values alternate between a column name and its value, so an odd count makes values[i
        /// + 1] throw on the last name.
        /// </summary>
        public static DataRow AddRow(SqlTable table, params object[] values)
        {
            DataRow row = table.NewRow();
            for (int i = 0; i < values.Length; i += 2)
                row[(string)values[i]] = values[i + 1];
            table.Rows.Add(row);
            return row;
        }

        /// <summary>Stores one receipt of the day with its rows and one cash payment.</summary>
        public void StoreReceipt(DateTime day, decimal payment, params object[][] rows)
        {
            var cash = new SqlTable(ConnectionString, "CashTable", true, "*", "ID=0", "", false);
            AddRow(cash, "CreatedDate", day, "CreatedDateTime", day.AddHours(12), "JournalNumber", 1);
            cash.Save();

            var cashRows = new SqlTable(ConnectionString, "CashRowsTable", true, "*", "ID=0", "", false);
            // Each row's own pairs are followed by fixed pairs: a link to the head through
            // cash.ID, read after cash.Save, plus the same day, VAT ID 1 at 25 and sales account
            // 3051. A test therefore supplies only quantities, prices, discount and, optionally,
            // VatSubtractProcent.
            foreach (object[] values in rows)
                AddRow(cashRows, values.Concat(new object[] { "CashID", cash.ID, "CreatedDate", day, "CreatedDateTime", day.AddHours(12), "VatID", 1, "VatAddProcent", 25m, "SalesAccountNumber", 3051 }).ToArray());
            cashRows.Save();

            var pay = new SqlTable(ConnectionString, "CashPayTable", true, "*", "ID=0", "", false);
            AddRow(pay, "CashID", cash.ID, "Payway", "Kontant", "AccountNumber", 1910, "CurrencyExchange", 1m, "CurrencyAmount", payment, "CreatedDateTime", day.AddHours(12));
            pay.Save();
        }

        public DataView SalesAccounts(DateTime day)
        {
            // The range is half open, running from the day up to but not including the next day,
            // so a receipt stored at noon falls inside it.
            string filter = string.Format("CreatedDate >= '{0:yyyy-MM-dd}' AND CreatedDate < '{1:yyyy-MM-dd}'", day, day.AddDays(1));
            return new Sie().GetSalesAccounts2(ConnectionString, filter);
        }

        public void Dispose()
        {
            new SqlDatabase().Remove(DataSource, Name, "sa", "BelvoDex1");
        }
    }

    [Trait("Category", "Database")]
    public class SieTests : IClassFixture<CompanyDatabase>
    {
        readonly CompanyDatabase company;

        public SieTests(CompanyDatabase company)
        {
            this.company = company;
        }

        static object[] Amounts(DataView view)
        {
            // Replacing commas makes decimal output independent of the culture, so 200,00 becomes
            // 200.00 and matches the expected strings.
            return view.Cast<DataRowView>().Select(r => (object)string.Format("{0} {1} {2:0.00}", r["AccountNumber"], r["AccountName"], r["Amount"]).Replace(",", ".")).ToArray();
        }

        [Fact]
        public void DaySalesAreSummarisedPerAccount()
        {
            var day = new DateTime(2026, 1, 5);
            // 125 incl. VAT, 20 % discount, two items: 200, of which 40 is VAT.
            company.StoreReceipt(day, 200m, new object[] { "Quantity", 2m, "Price", 100m, "PriceInclVat", 125m, "Discount", 20m, "VatSubtractProcent", 0.2m });

            // Cash is positive and VAT and sales are negative, so they balance: 200 - 40 - 160 =
            // 0.
            Assert.Equal(new object[] { "1910 Kassa 200.00", "2610 Utgående moms 25% -40.00", "3051 Försäljning 25% -160.00" }, Amounts(company.SalesAccounts(day)));
        }

        [Fact]
        public void RowWithoutVatFactorTakesItFromTheVatTable()
        {
            var day = new DateTime(2026, 1, 6);
            // No VatSubtractProcent is given, so the 25 of VAT can only come from the factor
            // behind VAT ID 1: 125 * 0.2 = 25.
            company.StoreReceipt(day, 125m, new object[] { "Quantity", 1m, "Price", 100m, "PriceInclVat", 125m, "Discount", 0m });

            Assert.Equal(new object[] { "1910 Kassa 125.00", "2610 Utgående moms 25% -25.00", "3051 Försäljning 25% -100.00" }, Amounts(company.SalesAccounts(day)));
        }

        [Fact]
        public void VatRowIsLinkedToItsReceipt()
        {
            // Every receipt has at least one row, so after a three-row receipt the next row's ID
            // is at least two above its receipt's ID.
            company.StoreReceipt(new DateTime(2026, 1, 8), 375m,
                new object[] { "Quantity", 1m, "Price", 100m, "PriceInclVat", 125m, "Discount", 0m, "VatSubtractProcent", 0.2m },
                new object[] { "Quantity", 1m, "Price", 100m, "PriceInclVat", 125m, "Discount", 0m, "VatSubtractProcent", 0.2m },
                new object[] { "Quantity", 1m, "Price", 100m, "PriceInclVat", 125m, "Discount", 0m, "VatSubtractProcent", 0.2m });
            var day = new DateTime(2026, 1, 9);
            company.StoreReceipt(day, 125m, new object[] { "Quantity", 1m, "Price", 100m, "PriceInclVat", 125m, "Discount", 0m, "VatSubtractProcent", 0.2m });

            var rows = company.SalesAccounts(day).Cast<DataRowView>().ToArray();
            // Single requires exactly one VAT line and one sales line for the day.
            var vat = rows.Single(r => Convert.ToInt64(r["AccountNumber"]) == 2610);
            var sales = rows.Single(r => Convert.ToInt64(r["AccountNumber"]) == 3051);
            Assert.Equal(sales["CashID"], vat["CashID"]);
        }

        [Fact]
        public void DifferenceBetweenPaymentsAndSalesGoesToTheRoundOffAccount()
        {
            var day = new DateTime(2026, 1, 7);
            company.StoreReceipt(day, 125.5m, new object[] { "Quantity", 1m, "Price", 100m, "PriceInclVat", 125m, "Discount", 0m, "VatSubtractProcent", 0.2m });

            // The 0.50 paid above the 125 of sales is booked against 3740. No name was seeded for
            // that account, so its name is empty and the string shows two spaces.
            Assert.Equal(new object[] { "1910 Kassa 125.50", "2610 Utgående moms 25% -25.00", "3051 Försäljning 25% -100.00", "3740  -0.50" }, Amounts(company.SalesAccounts(day)));
        }
    }
}
