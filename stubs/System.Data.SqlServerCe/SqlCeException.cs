// Replacement of SQL Server Compact (System.Data.SqlServerCe) over SQLite: the engine's error,
// carrying the message and a native error number.
using System;
using System.Data.Common;

namespace System.Data.SqlServerCe
{
    [Serializable]
    public class SqlCeException : DbException
    {
        readonly int nativeError;

        public SqlCeException(string message, int nativeError, Exception inner) : base(message, inner)
        {
            this.nativeError = nativeError;
        }

        public int NativeError
        {
            get { return nativeError; }
        }
    }
}
