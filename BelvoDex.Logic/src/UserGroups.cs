/*
 * Exposes one shared UserGroupsTable instance through a static field.
 */
using BelvoDex.Data;

namespace BelvoDex.Logic
{
    public class UserGroups
    {
        public static UserGroupsTable Table = new UserGroupsTable();
    }
}
