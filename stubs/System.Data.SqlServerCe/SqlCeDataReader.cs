// Replacement of SQL Server Compact (System.Data.SqlServerCe) over SQLite: a forward-only reader.
// It holds the rows of its result read in full when the command ran, with the values as SQL
// Server Compact gives them (datetime as DateTime, bit as Boolean, money as Decimal, int as
// Integer), so it keeps no statement open on the database.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Globalization;
using Mono.Data.Sqlite;

namespace System.Data.SqlServerCe
{
    public class SqlCeDataReader : DbDataReader
    {
        readonly string[] names;
        readonly string[] typeNames;
        readonly Type[] types;
        readonly List<object[]> rows = new List<object[]>();
        readonly int recordsAffected;
        int position = -1;
        bool closed;

        /// <summary>
        /// All rows are read into memory here, while the command runs, whereas SQL Server Compact's
        /// reader fetches rows as Read advances. A large result is therefore held whole, and a
        /// stored value that ReadValue cannot convert makes ExecuteReader throw.
        /// </summary>
        internal SqlCeDataReader(SqliteDataReader reader)
        {
            int count = reader.FieldCount;
            names = new string[count];
            typeNames = new string[count];
            types = new Type[count];
            for (int i = 0; i < count; i++)
            {
                names[i] = reader.GetName(i);
                typeNames[i] = BaseType(reader.GetDataTypeName(i));
                types[i] = FieldType(typeNames[i], reader.GetFieldType(i));
            }
            while (reader.Read())
            {
                var row = new object[count];
                for (int i = 0; i < count; i++)
                    row[i] = ReadValue(reader, i);
                rows.Add(row);
            }
            recordsAffected = reader.RecordsAffected;
        }

        static string BaseType(string declared)
        {
            declared = (declared ?? "").Trim().ToLowerInvariant();
            int paren = declared.IndexOf('(');
            return (paren < 0 ? declared : declared.Substring(0, paren)).Trim();
        }

        static Type FieldType(string typeName, Type sqliteType)
        {
            switch (typeName)
            {
                case "integer": return typeof(int);
                case "bit": return typeof(bool);
                case "datetime": return typeof(DateTime);
                default: return sqliteType;
            }
        }

        // SQLite keeps a value written as text into a bit or datetime column as text (SQL Server
        // Compact converted it on writing): such text is converted here.
        object ReadValue(SqliteDataReader reader, int i)
        {
            if (reader.IsDBNull(i))
                return DBNull.Value;
            switch (typeNames[i])
            {
                case "datetime":
                    string text;
                    try
                    {
                        text = reader.GetString(i);
                    }
                    catch (InvalidCastException)
                    {
                        return reader.GetValue(i);
                    }
                    return ToDateTime(text);
                case "bit":
                    object bit = reader.GetValue(i);
                    if ((bool)bit)
                        return bit;
                    try
                    {
                        return ToBoolean(reader.GetString(i));
                    }
                    catch (InvalidCastException)
                    {
                        return bit;
                    }
                case "integer":
                    object number = reader.GetValue(i);
                    if (number is long && (long)number >= int.MinValue && (long)number <= int.MaxValue)
                        return (int)(long)number;
                    return number;
                default:
                    return reader.GetValue(i);
            }
        }

        static readonly string[] DateFormats =
        {
            "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy-MM-dd", "yyyyMMdd", "yyyyMMdd HH:mm:ss"
        };

        static DateTime ToDateTime(string text)
        {
            DateTime value;
            if (DateTime.TryParseExact(text.Trim(), DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.None, out value)
                || DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, out value))
                return value;
            throw new SqlCeException("The conversion of '" + text + "' to datetime is not supported.", 25923, null);
        }

        static bool ToBoolean(string text)
        {
            bool flag;
            double number;
            if (bool.TryParse(text.Trim(), out flag))
                return flag;
            if (double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, out number))
                return number != 0;
            throw new SqlCeException("The conversion of '" + text + "' to bit is not supported.", 25923, null);
        }

        object[] Row
        {
            get
            {
                if (closed)
                    throw new InvalidOperationException("The reader is closed.");
                if (position < 0 || position >= rows.Count)
                    throw new InvalidOperationException("No data exists for the row/column.");
                return rows[position];
            }
        }

        public override bool Read()
        {
            if (closed)
                throw new InvalidOperationException("The reader is closed.");
            if (position < rows.Count)
                position++;
            return position < rows.Count;
        }

        public override bool NextResult()
        {
            position = rows.Count;
            return false;
        }

        public override void Close()
        {
            closed = true;
        }

        public override int Depth
        {
            get { return 0; }
        }

        public override int FieldCount
        {
            get { return names.Length; }
        }

        public override bool HasRows
        {
            get { return rows.Count > 0; }
        }

        public override bool IsClosed
        {
            get { return closed; }
        }

        public override int RecordsAffected
        {
            get { return recordsAffected; }
        }

        public override object this[int ordinal]
        {
            get { return GetValue(ordinal); }
        }

        public override object this[string name]
        {
            get { return GetValue(GetOrdinal(name)); }
        }

        public override string GetName(int ordinal)
        {
            return names[ordinal];
        }

        public override int GetOrdinal(string name)
        {
            for (int i = 0; i < names.Length; i++)
                if (string.Equals(names[i], name, StringComparison.OrdinalIgnoreCase))
                    return i;
            throw new IndexOutOfRangeException(name);
        }

        public override string GetDataTypeName(int ordinal)
        {
            return typeNames[ordinal];
        }

        public override Type GetFieldType(int ordinal)
        {
            return types[ordinal];
        }

        public override object GetValue(int ordinal)
        {
            return Row[ordinal];
        }

        public override int GetValues(object[] values)
        {
            object[] row = Row;
            int count = Math.Min(values.Length, row.Length);
            Array.Copy(row, values, count);
            return count;
        }

        public override bool IsDBNull(int ordinal)
        {
            return Row[ordinal] == DBNull.Value;
        }

        /// <summary>
        /// The typed getters convert with System.Convert. So GetInt32 on a bigint value, or
        /// GetString on a number, succeeds here, where SQL Server Compact throws
        /// InvalidCastException for a type that does not match the column.
        /// </summary>
        public override bool GetBoolean(int ordinal) { return Convert.ToBoolean(GetValue(ordinal)); }
        public override byte GetByte(int ordinal) { return Convert.ToByte(GetValue(ordinal)); }
        public override char GetChar(int ordinal) { return Convert.ToChar(GetValue(ordinal)); }
        public override DateTime GetDateTime(int ordinal) { return Convert.ToDateTime(GetValue(ordinal)); }
        public override decimal GetDecimal(int ordinal) { return Convert.ToDecimal(GetValue(ordinal)); }
        public override double GetDouble(int ordinal) { return Convert.ToDouble(GetValue(ordinal)); }
        public override float GetFloat(int ordinal) { return Convert.ToSingle(GetValue(ordinal)); }
        public override Guid GetGuid(int ordinal) { return (Guid)GetValue(ordinal); }
        public override short GetInt16(int ordinal) { return Convert.ToInt16(GetValue(ordinal)); }
        public override int GetInt32(int ordinal) { return Convert.ToInt32(GetValue(ordinal)); }
        public override long GetInt64(int ordinal) { return Convert.ToInt64(GetValue(ordinal)); }
        public override string GetString(int ordinal) { return Convert.ToString(GetValue(ordinal)); }

        /// <summary>
        /// GetBytes and GetChars throw in this stub, unlike SQL Server Compact, which reads binary
        /// and text columns in pieces through them.
        /// </summary>
        public override long GetBytes(int ordinal, long dataOffset, byte[] buffer, int bufferOffset, int length)
        {
            throw new NotSupportedException();
        }

        public override long GetChars(int ordinal, long dataOffset, char[] buffer, int bufferOffset, int length)
        {
            throw new NotSupportedException();
        }

        public override IEnumerator GetEnumerator()
        {
            return new DbEnumerator(this);
        }
    }
}
