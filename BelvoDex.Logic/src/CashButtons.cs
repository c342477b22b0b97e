/*
 * Exposes one shared CashButtonsTable instance through a static field.
 */
using BelvoDex.Data;

namespace BelvoDex.Logic
{
    public class CashButtons
    {
        public static CashButtonsTable Table = new CashButtonsTable();

    }
}
