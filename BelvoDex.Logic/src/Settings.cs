/*
 * Returns the first settings row, read with a null filter, from the shared SettingsTable.
 */
using BelvoDex.Data;
using System.Linq;

namespace BelvoDex.Logic
{
    public class Settings
    {   
        public static SettingsTable Table = new SettingsTable();

        public static SettingsTable.Model GetSettings()
        {
            return Table.Get((string)null).FirstOrDefault();
        }
    }
}
