/*
 * Provides the shared CashTable and returns the first receipt head row the database yields.
 */
using BelvoDex.Data;
using System.Linq;

namespace BelvoDex.Logic
{
    public class CashHead
    {
        public static CashTable Table = new CashTable();

        private static DB DB = new DB();

        public static CashTable.Model GetFirstCashHead()
        {
            // TOP 1 has no ORDER BY, so the database decides which row comes back. An empty table
            // gives null.
            return DB.Query<CashTable.Model>("SELECT TOP 1 * FROM CashTable").FirstOrDefault();
        }
    }
}
