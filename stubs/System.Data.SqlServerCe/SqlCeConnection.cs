// Replacement of SQL Server Compact (System.Data.SqlServerCe) over SQLite: the connection to one
// database file. It opens the file through Mono.Data.Sqlite and adds what SQL Server Compact had
// and SQLite lacks: the SQLCE collation (text compares without regard to case or trailing blanks)
// and the information_schema views (see SqlCeSql).
using System;
using System.Data;
using System.Data.Common;
using System.Globalization;
using System.IO;
using Mono.Data.Sqlite;

namespace System.Data.SqlServerCe
{
    public class SqlCeConnection : DbConnection
    {
        static SqlCeConnection()
        {
            SqliteFunction.RegisterFunction(typeof(SqlCeCollation));
        }

        string connectionString = "";
        SqliteConnection sqlite;

        public SqlCeConnection(string connectionString)
        {
            ConnectionString = connectionString;
        }

        public override string ConnectionString
        {
            get { return connectionString; }
            set { connectionString = value ?? ""; }
        }

        public override string Database
        {
            get { return ""; }
        }

        public override string DataSource
        {
            get { return FilePath(connectionString); }
        }

        public override string ServerVersion
        {
            get { return "3.5.0.0"; }
        }

        public override ConnectionState State
        {
            get { return sqlite == null ? ConnectionState.Closed : ConnectionState.Open; }
        }

        internal SqliteConnection Sqlite
        {
            get
            {
                if (sqlite == null)
                    throw new InvalidOperationException("The connection is not open.");
                return sqlite;
            }
        }

        public override void Open()
        {
            Open(false);
        }

        internal void Open(bool create)
        {
            if (sqlite != null)
                throw new InvalidOperationException("The connection is already open.");
            string path = FilePath(connectionString);
            if (!create && !File.Exists(path))
                throw new SqlCeException("The database file cannot be found. Check the path to the database. [ Data Source = " + path + " ]", 25046, null);
            // SQL Server Compact writes committed changes to the file in the background, so
            // SQLite is not asked to wait for the disk at each commit either.
            var connection = new SqliteConnection("Data Source=" + path + ";Version=3;Synchronous=Off");
            try
            {
                connection.Open();
                using (var command = connection.CreateCommand())
                {
                    command.CommandText = SqlCeSql.InformationSchema;
                    command.ExecuteNonQuery();
                }
            }
            catch (SqliteException e)
            {
                connection.Dispose();
                throw SqlCeCommand.Wrap(e);
            }
            sqlite = connection;
        }

        public override void Close()
        {
            if (sqlite != null)
            {
                sqlite.Dispose();
                sqlite = null;
            }
        }

        public override void ChangeDatabase(string databaseName)
        {
            throw new NotSupportedException();
        }

        public new SqlCeCommand CreateCommand()
        {
            return new SqlCeCommand(null, this);
        }

        protected override DbCommand CreateDbCommand()
        {
            return CreateCommand();
        }

        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
        {
            throw new NotSupportedException();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
                Close();
            base.Dispose(disposing);
        }

        // The file named by "Data Source" of an SQL Server Compact connection string; Windows
        // separators become '/' because SQLite opens the file itself.
        internal static string FilePath(string connectionString)
        {
            var builder = new DbConnectionStringBuilder();
            builder.ConnectionString = connectionString ?? "";
            object value;
            if (!builder.TryGetValue("Data Source", out value) || value == null || value.ToString() == "")
                throw new ArgumentException("The connection string names no Data Source.");
            return value.ToString().Replace('\\', '/');
        }
    }

    // SQL Server Compact's default collation: case-insensitive, trailing blanks ignored.
    [SqliteFunction(Name = "SQLCE", FuncType = FunctionType.Collation)]
    class SqlCeCollation : SqliteFunction
    {
        public override int Compare(string param1, string param2)
        {
            return CultureInfo.InvariantCulture.CompareInfo.Compare(
                param1.TrimEnd(' '), param2.TrimEnd(' '), CompareOptions.IgnoreCase);
        }
    }
}
