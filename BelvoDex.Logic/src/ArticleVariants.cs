/*
 * Provides the shared ArticleVariantTable and finds the first variant whose ArticleNumber equals a
 * given string.
 */
using BelvoDex.Data;
using System;
using System.Linq;

namespace BelvoDex.Logic
{
    public class ArticleVariants
    {
        public static ArticleVariantTable Table = new ArticleVariantTable();

        private static DB DB = new DB();

        public static ArticleVariantTable.Model GetVariantByArticleNumber(string articleNumber)
        {
            // Doubling single quotes keeps the number inside one SQL string literal. With no
            // match, FirstOrDefault yields null.
            return DB.Query<ArticleVariantTable.Model>
                   (String.Format("SELECT * FROM ArticleVariantTable WHERE ArticleNumber = '{0}' ", articleNumber?.Replace("'", "''"))).FirstOrDefault();
        }
    }
}
