/*
 * Exposes the data-layer VatTable. The full name is needed because this class has the same name.
 */
using BelvoDex.Data;

namespace BelvoDex.Logic
{
    public class VatTable
    {
        public static BelvoDex.Data.VatTable Table = new BelvoDex.Data.VatTable();
    }
}
