/*
 * Reads articles from ArticlesTable with a column list the caller chooses, and fetches the photo
 * of one article by ID. Before the first article read in the process, NULL InStock and
 * PrintLunchBong values in the table are set to 0.
 */
using BelvoDex.Data;
using System;

namespace BelvoDex.Logic
{
    public class Articles
    {
        public static ArticlesTable Table = new ArticlesTable();

        private static DB DB = new DB();
        /// <summary>
        /// Static, so the NULL clean-up runs once per process rather than on every call.
        /// </summary>
        private static bool HasCheckedArticles = false;

        public static System.Collections.Generic.IEnumerable<ArticlesTable.Model> GetArticles(string fields = "*") 
        {
            if (!HasCheckedArticles)
            {
                DB.Execute("UPDATE ArticlesTable SET InStock=0 WHERE InStock IS NULL");
                DB.Execute("UPDATE ArticlesTable SET PrintLunchBong=0 WHERE PrintLunchBong IS NULL");
                HasCheckedArticles = true;
            }

            // fields goes verbatim into the SELECT column list, so "ID,Name" reads only those two
            // columns.
            return DB.Query<ArticlesTable.Model> (String.Format ("SELECT {0} FROM ArticlesTable", fields));
        }

        public static System.Collections.Generic.IEnumerable<ArticlesTable.PhotoModel> GetPhoto(int id)
        {
            return DB.Query<ArticlesTable.PhotoModel>("SELECT ID,Photo FROM ArticlesTable WHERE ID = " + id);
        }
    }
}
