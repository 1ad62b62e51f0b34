// Replacement of SQL Server Compact (System.Data.SqlServerCe) over SQLite: fills DataSets from a
// SqlCeCommand; the filling itself is DbDataAdapter's.
using System;
using System.Data;
using System.Data.Common;

namespace System.Data.SqlServerCe
{
    public class SqlCeDataAdapter : DbDataAdapter
    {
        public SqlCeDataAdapter()
        {
        }

        public new SqlCeCommand SelectCommand
        {
            get { return (SqlCeCommand)base.SelectCommand; }
            set { base.SelectCommand = value; }
        }
    }
}
