// Replacement of SQL Server Compact (System.Data.SqlServerCe) over SQLite: the engine object,
// which creates an empty database file.
using System;
using System.IO;

namespace System.Data.SqlServerCe
{
    public class SqlCeEngine
    {
        public SqlCeEngine(string connectionString)
        {
            LocalConnectionString = connectionString;
        }

        public string LocalConnectionString { get; private set; }

        public void CreateDatabase()
        {
            string path = SqlCeConnection.FilePath(LocalConnectionString);
            if (File.Exists(path))
                throw new SqlCeException("File already exists. Try using a different database name. [ File name = " + path + " ]", 25114, null);
            using (var connection = new SqlCeConnection(LocalConnectionString))
                connection.Open(true);
        }
    }
}
