/*
 * Derives from TableBase and exposes a shared GiftCardTable instance.
 */
using BelvoDex.Data;

namespace BelvoDex.Logic
{
    public class GiftCards : TableBase
    {
        public static GiftCardTable Table = new GiftCardTable();
    }
}
