/*
 * Exposes one shared CurrencyTable instance through a static field.
 */
using BelvoDex.Data;

namespace BelvoDex.Logic
{
    public class Currencies
    {
        public static CurrencyTable Table = new CurrencyTable();
    }

}
