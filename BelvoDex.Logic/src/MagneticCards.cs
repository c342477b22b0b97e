/*
 * Looks up a magnetic card record by its exact CardData string through the shared
 * MagneticCardTable.
 */
using BelvoDex.Data;
using System.Linq;

namespace BelvoDex.Logic
{
    public class MagneticCards
    {
        private static DB DB = new DB();
        public static MagneticCardTable Table = new MagneticCardTable();

        public static MagneticCardTable.Model GetCardByCardData(string cardData)
        {
            // Quotes in cardData are doubled so it stays one SQL literal. No match gives null.
            return Table.Get($"CardData='{cardData?.Replace("'", "''")}'").FirstOrDefault();
        }
    }
}
