/*
 * Holds a private static DB instance and exposes no members.
 */
using BelvoDex.Data;

namespace BelvoDex.Logic
{
    public class ArticlesView
    {
        private static DB DB = new DB();
    }
}
