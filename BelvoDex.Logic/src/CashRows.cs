/*
 * Reads cash receipt rows from CashRowsTable, either by filter or by owning receipt, and finds
 * when an article last appeared on a row.
 */
using BelvoDex.Data;
using System;
using System.Linq;

namespace BelvoDex.Logic
{
    public class CashRows
    {
        public static CashRowsTable Table = new CashRowsTable();

        public static System.Collections.Generic.IEnumerable<CashRowsTable.Model> GetCashRows(string filter)
        {
            return Table.Get(filter);
        }

        public static System.Collections.Generic.IEnumerable<CashRowsTable.Model> GetCashRowsByCashID(object cashID)
        {
            // Ordering by RowID returns rows in their receipt order, which Receipts.Get relies on.
            return Table.Get(String.Format("CashID = {0} ORDER BY RowID", cashID));
        }

        public static DateTime GetArticleLastUsedDate(int articleID)
        {
            // The row with the highest ID counts as the article's latest use, and its
            // CreatedDateTime is returned unwrapped.
            CashRowsTable.Model row = Table.Get(String.Format("ArticleID = {0} ORDER BY ID DESC", articleID)).FirstOrDefault();
            return row.CreatedDateTime.Value;
        }
    }
}
