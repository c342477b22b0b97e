/*
 * Exposes one shared UserFunctionsTable instance through a static field.
 */
using BelvoDex.Data;

namespace BelvoDex.Logic
{
    public class UserFunctions
    {
        public static UserFunctionsTable Table = new UserFunctionsTable();
    }
}
