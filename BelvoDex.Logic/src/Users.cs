/*
 * Exposes the shared UserTable and reports whether Get finds a non-null record for a given user
 * ID.
 */
using BelvoDex.Data;

namespace BelvoDex.Logic
{
    public class Users
    {
        public static UserTable Table = new UserTable();

        public static bool UserExist(int id)
        {
            if (Table.Get(id) != null)
            {
                return true;
            }
            return false;
        }
    }
}
