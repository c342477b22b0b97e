using System.Data.SqlClient;
using System.IO;
using BelvoDex.Data;

namespace BelvoDex.Logic.Tests
{
    /// <summary>
    /// Makes a fresh company database on the SQL Server at 127.0.0.1 (the stand-in in stubs/SqlServer)
    /// through DB.CreateDatabase and DB.CreateTables, and points Settings.Connection at it.
    /// </summary>
    static class TestDatabase
    {
        public static void Create(string catalog)
        {
            var cs = BelvoDex.Data.Settings.Connection;
            cs.Clear();
            cs.DataSource = "127.0.0.1";
            cs.UserID = "sa";
            cs.Password = "BelvoDex";
            cs.InitialCatalog = "master";
            var db = new DB();
            try { db.Execute($"DROP DATABASE [{catalog}]"); } catch (SqlException) { }
            db.CreateDatabase(catalog, Path.GetTempPath());
            db.CreateTables();
        }
    }
}
