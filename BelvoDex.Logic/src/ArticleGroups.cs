/*
 * Exposes one shared ArticleGroupsTable instance through a static field.
 */
using BelvoDex.Data;

namespace BelvoDex.Logic
{
    public class ArticleGroups
    {
        public static ArticleGroupsTable Table = new ArticleGroupsTable();
    }
}
