/*
 * Provides the shared ArticleIdentifierTable and looks up a single identifier record by its code
 * with a raw SQL query.
 */
using BelvoDex.Data;
using System.Linq;

namespace BelvoDex.Logic
{
    public class ArticleIdentifiers
    {
        public static ArticleIdentifierTable Table = new ArticleIdentifierTable();

        private static DB DB = new DB();

        public static ArticleIdentifierTable.Model GetIdentifier(string code)
        {
            // Single quotes are doubled so the code stays one SQL literal, e.g. O'B becomes O''B.
            // With no match, null is returned.
            return DB.Query<ArticleIdentifierTable.Model>($"SELECT * FROM ArticleIdentifierTable WHERE CODE = '{code?.Replace("'", "''")}'").FirstOrDefault();
        }
    }
}
