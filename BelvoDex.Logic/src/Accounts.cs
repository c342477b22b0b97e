/*
 * Exposes one shared AccountTable instance through a static field.
 */
using BelvoDex.Data;

namespace BelvoDex.Logic
{
    public class Accounts
    {
        public static AccountTable Table = new AccountTable();
    }
}
