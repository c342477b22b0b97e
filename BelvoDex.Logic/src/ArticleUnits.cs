/*
 * Exposes one shared ArticleUnitsTable instance through a static field.
 */
using BelvoDex.Data;

namespace BelvoDex.Logic
{
    public class ArticleUnits
    {
        public static ArticleUnitsTable Table = new ArticleUnitsTable();
    }
}
