/*
 * Exposes the shared ClientTable and returns its first row, read with a null filter, as the client
 * record.
 */
using BelvoDex.Data;
using System.Linq;

namespace BelvoDex.Logic
{
    public class Client
    {
        public static ClientTable Table = new ClientTable();

        public static ClientTable.Model GetClientInfo()
        {
            return Table.Get((string)null).FirstOrDefault();
        }
    }
}
