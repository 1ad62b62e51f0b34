// Replacement of SQL Server Compact (System.Data.SqlServerCe) over SQLite: a command. Its text is
// translated by SqlCeSql and run by Mono.Data.Sqlite; a reader's rows are read in full at once
// (SqlCeDataReader), so that several readers can stay open on one connection and a table being
// read can still be dropped.
using System;
using System.Data;
using System.Data.Common;
using Mono.Data.Sqlite;

namespace System.Data.SqlServerCe
{
    public class SqlCeCommand : DbCommand
    {
        readonly SqlCeParameterCollection parameters = new SqlCeParameterCollection();
        SqlCeConnection connection;

        public SqlCeCommand()
        {
        }

        public SqlCeCommand(string commandText, SqlCeConnection connection)
        {
            CommandText = commandText;
            this.connection = connection;
        }

        public override string CommandText { get; set; }
        public override int CommandTimeout { get; set; }
        /// <summary>
        /// CommandType is stored but never read, so every command runs its text as SQL.
        /// TableDirect, which SQL Server Compact supports, has no effect here, and the value starts
        /// at 0 rather than CommandType.Text.
        /// </summary>
        public override CommandType CommandType { get; set; }
        public override bool DesignTimeVisible { get; set; }
        public override UpdateRowSource UpdatedRowSource { get; set; }

        public new SqlCeConnection Connection
        {
            get { return connection; }
            set { connection = value; }
        }

        protected override DbConnection DbConnection
        {
            get { return connection; }
            set { connection = (SqlCeConnection)value; }
        }

        public new SqlCeParameterCollection Parameters
        {
            get { return parameters; }
        }

        protected override DbParameterCollection DbParameterCollection
        {
            get { return parameters; }
        }

        /// <summary>
        /// The transaction is kept but never given to the SQLite command, so it has no effect on
        /// what runs.
        /// </summary>
        protected override DbTransaction DbTransaction { get; set; }

        protected override DbParameter CreateDbParameter()
        {
            return new SqlCeParameter();
        }

        public override void Cancel()
        {
        }

        public override void Prepare()
        {
        }

        public override int ExecuteNonQuery()
        {
            using (var command = Build())
            {
                try
                {
                    int changes = command.ExecuteNonQuery();
                    return SqlCeSql.ChangesRows(CommandText) ? changes : -1;
                }
                catch (SqliteException e)
                {
                    throw Wrap(e);
                }
            }
        }

        public new SqlCeDataReader ExecuteReader()
        {
            return ExecuteReader(CommandBehavior.Default);
        }

        /// <summary>
        /// The behavior argument is ignored in this stub, so CommandBehavior.CloseConnection leaves
        /// the connection open when the reader closes, unlike SQL Server Compact.
        /// </summary>
        public new SqlCeDataReader ExecuteReader(CommandBehavior behavior)
        {
            using (var command = Build())
            {
                try
                {
                    using (var reader = command.ExecuteReader())
                        return new SqlCeDataReader(reader);
                }
                catch (SqliteException e)
                {
                    throw Wrap(e);
                }
            }
        }

        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior)
        {
            return ExecuteReader(behavior);
        }

        public override object ExecuteScalar()
        {
            using (var reader = ExecuteReader())
                return reader.Read() && reader.FieldCount > 0 ? reader[0] : null;
        }

        // A SQLite command holding the translated text and the parameters: by position for "?"
        // markers, else by name.
        SqliteCommand Build()
        {
            if (connection == null)
                throw new InvalidOperationException("ExecuteReader: Connection property has not been initialized.");
            if (string.IsNullOrEmpty(CommandText))
                throw new InvalidOperationException("ExecuteReader: CommandText property has not been initialized.");
            int positional;
            string text = SqlCeSql.Translate(CommandText, out positional);
            var command = connection.Sqlite.CreateCommand();
            command.CommandText = text;
            for (int i = 0; i < parameters.Count; i++)
            {
                string name;
                if (positional > 0)
                {
                    if (i >= positional)
                        break;
                    name = SqlCeSql.PositionalPrefix + i;
                }
                else
                {
                    name = parameters[i].ParameterName;
                    if (name.Length > 0 && name[0] != '@' && name[0] != ':' && name[0] != '$')
                        name = "@" + name;
                }
                command.Parameters.Add(new SqliteParameter(name, Bindable(parameters[i].Value)));
            }
            if (positional > parameters.Count)
            {
                command.Dispose();
                throw new InvalidOperationException("The command expects " + positional + " parameters; " + parameters.Count + " are given.");
            }
            return command;
        }

        static object Bindable(object value)
        {
            if (value == null)
                return DBNull.Value;
            if (value is bool)
                return (bool)value ? 1L : 0L;
            return value;
        }

        internal static SqlCeException Wrap(SqliteException e)
        {
            return new SqlCeException(e.Message.Replace("\r\n", ": ").Replace("\n", ": "), (int)e.ErrorCode, e);
        }
    }
}
