/*
 * Exposes one shared ArticleGroupCategoryTable instance through a static field.
 */
using BelvoDex.Data;

namespace BelvoDex.Logic
{
    public class ArticleGroupCategories
    {
        public static ArticleGroupCategoryTable Table = new ArticleGroupCategoryTable();

    }
}
