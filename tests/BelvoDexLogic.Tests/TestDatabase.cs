using System;
using System.Data.SqlClient;
using System.IO;

namespace BelvoDex.Logic.Tests
{
    /// <summary>
    /// Makes a fresh company database on the SQL Server at 127.0.0.1 (the stand-in in stubs/SqlServer)
    /// with the project's own table scripts, and points Settings.Connection at it.
    /// </summary>
    static class TestDatabase
    {
        public static void Create(string catalog, params string[] tables)
        {
            var cs = BelvoDex.Data.Settings.Connection;
            cs.Clear();
            cs.DataSource = "127.0.0.1";
            cs.UserID = "sa";
            cs.Password = "BelvoDex";
            cs.InitialCatalog = "master";
            var dir = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory);
            while (!Directory.Exists(Path.Combine(dir.FullName, "011_BelvoDexCore")))
                dir = dir.Parent;
            using (var cn = new SqlConnection(cs.ConnectionString))
            {
                cn.Open();
                try { Run(cn, $"DROP DATABASE [{catalog}]"); } catch (SqlException) { }
                Run(cn, $"CREATE DATABASE [{catalog}]");
                foreach (var table in tables)
                    Run(cn, File.ReadAllText(Path.Combine(dir.FullName, "011_BelvoDexCore", "src", "Data", "Tables", table + ".sql")).Replace("{CompanyName}", catalog));
            }
            cs.InitialCatalog = catalog;
        }

        static void Run(SqlConnection cn, string sql)
        {
            using (var cmd = new SqlCommand(sql, cn))
                cmd.ExecuteNonQuery();
        }
    }
}
