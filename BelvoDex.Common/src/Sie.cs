/*
 * Builds a summarized accounting day slip from cash receipts. GetSalesAccounts2 loads the
 * settings, VAT, client and account tables, reads the receipts that match a filter, and fetches
 * their item rows and payment rows in batches grouped by creation date. Each item row yields a
 * negative sales amount with separate negative VAT amounts, and optionally a stock cost pair,
 * while each payment yields a positive amount on its account. BulkSie then merges the rows per
 * account number, account names are filled in, and any rounding residue is posted to the round-off
 * account named in settings. GetVatRow and GetVatRowForAddProcent read the VatTable field that
 * GetSalesAccounts2 fills, so they depend on that call having run first.
 */
using System;
using System.Data;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using BelvoDex.Core;

namespace BelvoDex.Common
{
    public class Sie
    {
        /// <summary>
        /// These three lookup tables are loaded fresh on every GetSalesAccounts2 call and are then
        /// read by the helper methods below.
        /// </summary>
        SqlTable ArticleGroupsTable;
        SqlTable SettingsTable;
        SqlTable VatTable;
        string _connectionString;

        /// <summary>
        /// Progress callback. A null message is sent once the summary is finished.
        /// </summary>
        public delegate void StatusMessageEventHandler(string message);
        StatusMessageEventHandler StatusMessageEvent;

        public event StatusMessageEventHandler StatusMessage
        {
            add { StatusMessageEvent += value; }
            remove { StatusMessageEvent -= value; }
        }

        /// <summary>
        /// After GetSalesAccounts2 runs with at least one matching receipt, these hold every item
        /// row and every payment row gathered for those receipts. They are not reset when no
        /// receipts match.
        /// </summary>
        public DataTable RowsTable = null;
        public DataTable PayTable = null;

        public Sie()
        {
            _connectionString = "";
        }

        /// <summary>
        /// Returns a view of the per-account summary, sorted by account number and with zero
        /// amounts filtered out. The filter argument is passed through as the CashTable filter.
        /// Amount signs follow a fixed convention: sales and VAT are negative, payments and stock
        /// cost are positive, and stock is negative. The summed amounts should net to zero, and any
        /// residue is corrected on the round-off account.
        /// </summary>
        public DataView GetSalesAccounts2(string connectionString, string filter)
        {
            try
            {
                this._connectionString = connectionString;

                ArticleGroupsTable = new SqlTable(connectionString, "ArticleGroupsTable", true, "*", "", "", false);
                SettingsTable = new SqlTable(connectionString, "SettingsTable", true, "*", "", "", false);
                VatTable = new SqlTable(connectionString, "VatTable", true, "*", "", "", false);

                SqlTable clientTable = new SqlTable(connectionString, "ClientTable", true, "*", "", "", false);
                                
                // Schema shared by every result row. SieInsertResultRow and BulkSie both rely on
                // these column names.
                DataTable returnTable = new DataTable("ReturnTable");
                DataColumnCollection columns = returnTable.Columns;
                columns.Add("Date", typeof(System.DateTime));
                columns.Add("CashID", typeof(long));
                columns.Add("AccountNumber", typeof(long));
                columns.Add("AccountName", typeof(string));
                columns.Add("Amount", typeof(decimal));
                columns.Add("Stock", typeof(bool));
                columns.Add("JournalNumber", typeof(short));
                columns = null;

                int thisJournalNumber = 0;

                SqlTable cashTable = new SqlTable(connectionString, "CashTable", true, "*", filter, "", false);
                if (cashTable.Rows.Count > 0)
                {
                    // Seeds the date comparison with the first receipt so that the first row does
                    // not trigger a flush.
                    DateTime lastCreatedDate = Conversions.ToDate(cashTable.Rows[0]["CreatedDate"]);

                    SqlTable cashRowsTableAll = new SqlTable(connectionString, "CashRowsTable", true, "*", "", "", true);
                    SqlTable cashPayTableAll = new SqlTable(connectionString, "CashPayTable", true, "*", "", "", true);

                    // i counts the receipts so the last one can force a final flush.
                    // SliceCashRowsWhere collects receipt IDs into a comma-separated list for an
                    // IN clause.
                    long i = 0L;
                    string SliceCashRowsWhere = "";

                    foreach (DataRow dr in cashTable.Rows)
                    {
                        i = checked(i + 1L);

                        // The current ID is appended before the date check, so a batch that is
                        // flushed includes the receipt whose date differs from the previous one.
                        SliceCashRowsWhere = SliceCashRowsWhere + Operators.ConcatenateObject(Interaction.IIf(SliceCashRowsWhere.Length > 0, ",", ""), dr["ID"].ToString());

                        // A batch is flushed when this receipt's CreatedDate differs from the
                        // previous receipt's, or when this is the last receipt. Example: with IDs
                        // 5 and 6 on the same day and 7 on the next day, the flush happens at 7
                        // with the list "5,6,7". Any receipts that come after 7 start a new list.
                        if (Conversions.ToBoolean(Operators.OrObject(Operators.CompareObjectNotEqual(lastCreatedDate, dr["CreatedDate"], false), i == cashTable.Rows.Count)))
                        {
                            if (StatusMessageEvent != null)
                                StatusMessageEvent(string.Format("Sammanställer {0:yyyy-MM-dd}", lastCreatedDate));

                            SqlTable cashRowsTableSlice = new SqlTable(connectionString, "CashRowsTable", true, "*", string.Format("CashID IN ({0})", SliceCashRowsWhere), "ID", false);

                            foreach (DataRow row in cashRowsTableSlice.Rows)
                                cashRowsTableAll.ImportRow(row);

                            // The slice variable is reused for the payment query. Payment rows
                            // with a null PayWay are excluded.
                            cashRowsTableSlice = new SqlTable(connectionString, "CashPayTable", true, "*", string.Format("PayWay IS NOT NULL AND CashID IN ({0})", SliceCashRowsWhere), "", false);
                            foreach (DataRow row in cashRowsTableSlice.Rows)
                                cashPayTableAll.ImportRow(row);

                            // Clearing the list starts the next batch.
                            SliceCashRowsWhere = "";
                        }
                        lastCreatedDate = Conversions.ToDate(dr["CreatedDate"]);
                    }

                    this.RowsTable = cashRowsTableAll;
                    this.PayTable = cashPayTableAll;

                    if (StatusMessageEvent != null)
                        StatusMessageEvent(string.Format("Sammanställer {0} kvitton", cashTable.Rows.Count));

                    System.Console.WriteLine(string.Format("{0} rader", RowsTable.Rows.Count));

                    // Each item row turns into result rows. The receipt row is looked up again to
                    // get its journal number, and 0 is used when that number is null.
                    foreach (DataRow dr in RowsTable.Rows)
                    {
                        thisJournalNumber = 0;
                        DataRow[] rows = cashTable.Select(string.Format("ID={0}", dr["CashID"]));
                        if (rows[0]["JournalNumber"] != Convert.DBNull)
                        {
                            thisJournalNumber = Conversions.ToInteger(rows[0]["JournalNumber"]);
                        }

                        // The VAT buckets are reset for every item row, so each row posts only its
                        // own VAT. Identical accounts are merged later by BulkSie.
                        decimal amount = 0m;
                        decimal moms1Amount = 0m;
                        decimal moms2Amount = 0m;
                        decimal moms3Amount = 0m;
                        decimal moms = 0m;

                        // Null values are replaced with defaults directly in RowsTable, which
                        // callers can see through that public field.
                        if (dr["Quantity"] == Convert.DBNull)
                            dr["Quantity"] = 1;

                        if (dr["Price"] == Convert.DBNull)
                            dr["Price"] = 0;

                        // totalPrice is PriceInclVat × (1 − Discount/100) × Quantity. For example,
                        // 125 × (1 − 20/100) × 2 = 200.
                        decimal totalPrice = Conversions.ToDecimal(Operators.MultiplyObject(Operators.MultiplyObject(dr["PriceInclVat"], Operators.SubtractObject(1, Operators.DivideObject(dr["Discount"], 100))), dr["Quantity"]));
                                                
                        // A 100% discount is forced to exactly zero.
                        if (Operators.ConditionalCompareObjectEqual(dr["Discount"], 100, false))
                            totalPrice = 0;

                        // VAT is split out only when VatAddProcent is positive. A missing
                        // VatSubtractProcent is taken from the matching VAT row as a fraction. For
                        // example, SubtractProcent 20 gives 0.2, so moms = 200 × 0.2 = 40 and
                        // amount = 160.
                        if (Operators.ConditionalCompareObjectGreater(dr["VatAddProcent"], 0, false))
                        {
                            if (dr["VatSubtractProcent"] == Convert.DBNull)
                            {
                                DataRow drv = this.GetVatRowForAddProcent(Conversions.ToDecimal(dr["VatAddProcent"]));
                                dr["VatSubtractProcent"] = Operators.DivideObject(drv["SubtractProcent"], 100);
                            }

                            moms = Conversions.ToDecimal(Operators.MultiplyObject(totalPrice, dr["VatSubtractProcent"]));

                            // Only VatID values 1 to 3 feed a bucket. For any other ID, moms is
                            // still removed from amount, but no VAT row is posted.
                            object vatId = dr["VatID"];
                            if (Operators.ConditionalCompareObjectEqual(vatId, 1, false))
                                moms1Amount += moms;
                            else if (Operators.ConditionalCompareObjectEqual(vatId, 2, false))
                                moms2Amount += moms;
                            else if (Operators.ConditionalCompareObjectEqual(vatId, 3, false))
                                moms3Amount += moms;

                            if (totalPrice != 0)
                                amount = (totalPrice - moms);
                        }
                        else
                        {
                            amount = totalPrice;
                        }

                        // When the client's OrgNumber equals this fixed value, the gross amount
                        // including VAT is posted to the sales account and no VAT rows are added.
                        if (Operators.ConditionalCompareObjectEqual(clientTable.Rows[0]["OrgNumber"], "917 994 552 MVA", false))
                        {
                            this.SieInsertResultRow(ref returnTable, Conversions.ToLong(dr["CashID"]), Conversions.ToDate(dr["CreatedDate"]), Conversions.ToLong(dr["SalesAccountNumber"]), "", (amount + moms1Amount + moms2Amount + moms3Amount) * (-1), thisJournalNumber, false);
                        }
                        else
                        {
                            this.SieInsertResultRow(ref returnTable, Conversions.ToLong(dr["CashID"]), Conversions.ToDate(dr["CreatedDate"]), Conversions.ToLong(dr["SalesAccountNumber"]), "", amount * (-1), thisJournalNumber, false);

                            // Each nonzero VAT bucket is posted to the AccountNumber of the VAT
                            // row with that ID.
                            if (moms1Amount != 0)
                                this.SieInsertResultRow(ref returnTable, Conversions.ToLong(dr["CashID"]), Conversions.ToDate(dr["CreatedDate"]), Conversions.ToLong(this.GetVatRow(1)["AccountNumber"]), "", moms1Amount * (-1), thisJournalNumber, false);
                            if (moms2Amount != 0)
                                this.SieInsertResultRow(ref returnTable, Conversions.ToLong(dr["CashID"]), Conversions.ToDate(dr["CreatedDate"]), Conversions.ToLong(this.GetVatRow(2)["AccountNumber"]), "", moms2Amount * (-1), thisJournalNumber, false);
                            if (moms3Amount != 0)
                                this.SieInsertResultRow(ref returnTable, Conversions.ToLong(dr["CashID"]), Conversions.ToDate(dr["CreatedDate"]), Conversions.ToLong(this.GetVatRow(3)["AccountNumber"]), "", moms3Amount * (-1), thisJournalNumber, false);

                        }

                        // Stock cost is PurchasePrice × Quantity. It is posted as a positive
                        // amount on the cost account and the same negative amount on the stock
                        // account, with both rows marked Stock=true.
                        if (Conversions.ToBoolean(SettingsTable.Rows[0]["PrintStockCostAtDaySlip"]))
                        {
                            decimal costAmount = 0m;
                            costAmount = Conversions.ToDecimal(Operators.AddObject(costAmount, Operators.MultiplyObject(dr["PurchasePrice"], dr["Quantity"])));
                            if (costAmount != 0)
                            {
                                this.SieInsertResultRow(ref returnTable, Conversions.ToLong(dr["CashID"]), Conversions.ToDate(dr["CreatedDateTime"]), Conversions.ToLong(dr["CostAccountNumber"]), "", costAmount, thisJournalNumber, true);
                                this.SieInsertResultRow(ref returnTable, Conversions.ToLong(dr["CashID"]), Conversions.ToDate(dr["CreatedDateTime"]), Conversions.ToLong(SettingsTable.Rows[0]["StockAccountNumber"]), "", costAmount * (-1), thisJournalNumber, true);
                            }

                        }
                    }

                    System.Console.WriteLine(string.Format("{0} betalningar", PayTable.Rows.Count));
                    // A payment's amount is CurrencyExchange × CurrencyAmount, and its date is
                    // CreatedDateTime reduced to the day by formatting and parsing.
                    foreach (DataRow dr in PayTable.Rows)
                    {
                        if (dr["AccountNumber"] == Convert.DBNull)
                            dr["AccountNumber"] = "1910";//default cash account

                        thisJournalNumber = 0;
                        DataRow[] rows = cashTable.Select(string.Format("ID={0}", dr["CashID"]));
                        if (rows[0]["JournalNumber"] != Convert.DBNull)
                        {
                            thisJournalNumber = Conversions.ToInteger(rows[0]["JournalNumber"]);
                        }

                        this.SieInsertResultRow(ref returnTable, Conversions.ToLong(dr["CashID"]), Conversions.ToDate(string.Format("{0:yyyy-MM-dd}", dr["CreatedDateTime"])), Conversions.ToLong(dr["AccountNumber"]), "", Conversions.ToDecimal(Operators.MultiplyObject(dr["CurrencyExchange"], dr["CurrencyAmount"])), thisJournalNumber, false);

                    }
                    // From here on, the table holds one row per account number.
                    returnTable = BulkSie(returnTable);
                    SqlTable accountTable = new SqlTable(connectionString, "AccountTable", true, "*", "", "", false);

                    double amountSum = 0.0;
                    string roundedText = "";
                    // Each amount is rounded to two decimals before it is summed. This way the
                    // residue matches what a two-decimal report would show.
                    foreach (DataRow dr in returnTable.Rows)
                    {
                        DataRow[] rows = accountTable.Select(string.Format("Number={0}", dr["AccountNumber"]));
                        if (rows.Length > 0)
                        {
                            dr["AccountName"] = rows[0]["Name"];
                        }
                        else
                        {
                            dr["AccountName"] = "";
                        }

                        roundedText = string.Format("{0:0.00}", dr["Amount"]);
                        amountSum += Conversions.ToDouble(roundedText);
                    }
                    // The sum is rounded to three decimals to remove floating-point noise. For
                    // example, −160.00 − 40.00 + 200.01 gives 0.01, which is posted as −0.01.
                    roundedText = string.Format("{0:0.000}", amountSum);
                    amountSum = Conversions.ToDouble(roundedText);

                    if (amountSum != 0.0)
                    {
                        // If the round-off account already has a row, the residue is subtracted
                        // from that row. Otherwise a new row is added, using the first result
                        // row's CashID and Date and the journal number left over from the payment
                        // loop.
                        DataRow[] rows = returnTable.Select(string.Format("AccountNumber='{0}'", SettingsTable.Rows[0]["RoundOffAccountNumber"]));
                        if (rows.Length > 0)
                        {
                            rows[0]["Amount"] = Operators.SubtractObject(rows[0]["Amount"], amountSum);
                        }
                        else
                        {

                            string accountName = "";

                            DataRow[] rows2 = accountTable.Select(string.Format("Number={0}", SettingsTable.Rows[0]["RoundOffAccountNumber"]));
                            if (rows2.Length > 0)
                            {
                                accountName = Conversions.ToString(rows2[0]["Name"]);
                            }
                            else
                            {
                                accountName = "";
                            }

                            this.SieInsertResultRow(ref returnTable, Conversions.ToLong(returnTable.Rows[0]["CashID"]), Conversions.ToDate(returnTable.Rows[0]["Date"]), Conversions.ToLong(SettingsTable.Rows[0]["RoundOffAccountNumber"]), accountName, (decimal)(amountSum * -1), thisJournalNumber, false);
                        }
                    }
                }

                DataView dataView = returnTable.DefaultView;
                dataView.Sort = "AccountNumber";

                // Rows marked Stock are hidden unless the settings ask for stock cost on the day
                // slip.
                if (Conversions.ToBoolean(Operators.NotObject(SettingsTable.Rows[0]["PrintStockCostAtDaySlip"])))
                    dataView.RowFilter = "Amount<>0 AND Stock=False";
                else
                    dataView.RowFilter = "Amount<>0";

                // A null message tells listeners that the process has finished.
                if (StatusMessageEvent != null)
                    StatusMessageEvent(null);

                return dataView;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                throw ex;
            }
        }

        /// <summary>
        /// Appends one result row to the given table. The table must have the schema built in
        /// GetSalesAccounts2.
        /// </summary>
        void SieInsertResultRow(ref DataTable myTable, long cashId, System.DateTime thisDate, long accountNumber, string accountName, decimal amount, int journalNumber, bool stock = false)
        {
            try
            {
                DataRow newRow;
                newRow = myTable.NewRow();
                newRow["Date"] = thisDate;
                newRow["CashID"] = cashId;
                newRow["AccountNumber"] = accountNumber;
                newRow["AccountName"] = accountName;
                newRow["Amount"] = amount;
                newRow["Stock"] = stock;
                newRow["JournalNumber"] = journalNumber;
                myTable.Rows.Add(newRow);
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                throw ex;
            }
        }

        /// <summary>
        /// Returns the SalesAccountNumber of the first article group with VatID 1. It falls back to
        /// 3051 when there is none.
        /// </summary>
        int SieGetSalesAccountForVatIdOne()
        {
            try
            {
                DataRow[] rows = ArticleGroupsTable.Select("VatID=1");
                if (rows.Length > 0)
                    return Conversions.ToInteger(rows[0]["SalesAccountNumber"]);
                else
                    return 3051;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                throw ex;
            }
        }

        /// <summary>
        /// Falls back to the first VAT row when no row has the given ID, so callers always get a
        /// row as long as VatTable is not empty.
        /// </summary>
        public DataRow GetVatRow(int vatID)
        {
            try
            {
                DataRow[] rows = VatTable.Select("ID=" + vatID.ToString());
                if (rows.Length > 0)
                {
                    return rows[0];
                }
                else
                    return VatTable.Rows[0];
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                throw ex;
            }
        }

        public DataRow GetVatRowForAddProcent(decimal procent)
        {
            try
            {
                // The comma is replaced with a dot so the filter gets a decimal point it can
                // parse. For example, "12,5" becomes "AddProcent=12.5". As in GetVatRow, the first
                // VAT row is returned when there is no match.
                DataRow[] rows = VatTable.Select("AddProcent=" + procent.ToString().Replace(",", "."));
                if (rows.Length > 0)
                {
                    return rows[0];
                }
                else
                    return VatTable.Rows[0];
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                throw ex;
            }
        }

        /// <summary>
        /// Merges rows by AccountNumber by summing Amount. The first row seen for an account keeps
        /// its Date, CashID, JournalNumber and Stock values. If an exception occurs, the rows
        /// merged so far are returned and no error is raised.
        /// </summary>
        static DataTable BulkSie(DataTable inTable)
        {
            DataTable outTable = inTable.Clone();

            outTable.Rows.Clear();

            System.Console.WriteLine("Summerar");
            try
            {
                foreach (DataRow dr in inTable.Rows)
                {
                    DataRow[] rows = outTable.Select(string.Format("AccountNumber={0}", dr["AccountNumber"]));
                    if (rows.Length > 0)
                    {
                        DataRow row = rows[0];
                        row["Amount"] = Operators.AddObject(row["Amount"], dr["Amount"]);
                    }
                    else
                    {
                        outTable.ImportRow(dr);
                    }
                }

                return outTable;
            }
            catch (Exception ex)
            {
                ProjectData.SetProjectError(ex);
                ProjectData.ClearProjectError();
                return outTable;
            }
        }

    }
}
