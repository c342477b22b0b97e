/*
 * Gives access to CashPayTable rows, either through a filter the caller supplies or through the
 * receipt head they belong to.
 */
using BelvoDex.Data;
using System;

namespace BelvoDex.Logic
{
    public class CashPayments
    {
        public static CashPayTable Table = new CashPayTable();

        public static System.Collections.Generic.IEnumerable<CashPayTable.Model> GetCashPay(string filter )
        {
            return Table.Get(filter);
        }

        public static System.Collections.Generic.IEnumerable<CashPayTable.Model> GetCashPayByCashID(object cashID)
        {
            // cashID is written into the filter as unquoted text, so it must be numeric, e.g. 42
            // gives "CashID = 42".
            return Table.Get(String.Format("CashID = {0}", cashID));
        }
    }
}
