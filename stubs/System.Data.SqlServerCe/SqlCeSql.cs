// Replacement of SQL Server Compact (System.Data.SqlServerCe) over SQLite: turns the SQL Server
// Compact statements the programs send into SQLite's, outside string literals:
// - information_schema.tables / .columns / .indexes name the TEMP views below;
// - "?" markers become numbered names, bound in the order of the command's parameters;
// - in CREATE TABLE, "IDENTITY(seed, step) PRIMARY KEY" becomes an auto-numbered
//   INTEGER PRIMARY KEY (SQLite numbers from 1 by 1, whatever the seed and step), and text
//   columns get the SQLCE collation.
using System;
using System.Text;
using System.Text.RegularExpressions;

namespace System.Data.SqlServerCe
{
    static class SqlCeSql
    {
        internal const string PositionalPrefix = "@__p";

        // data_type holds SQL Server Compact's OLE DB type numbers, and
        // character_maximum_length the size of the text types.
        const string DataType =
            "CASE lower(trim(substr(p.type, 1, instr(p.type || '(', '(') - 1)))" +
            " WHEN 'tinyint' THEN 17 WHEN 'int' THEN 3 WHEN 'integer' THEN 3" +
            " WHEN 'bit' THEN 11 WHEN 'real' THEN 4 WHEN 'float' THEN 5" +
            " WHEN 'money' THEN 6 WHEN 'numeric' THEN 131 WHEN 'datetime' THEN 135" +
            " WHEN 'nvarchar' THEN 130 WHEN 'nchar' THEN 130 WHEN 'ntext' THEN 130 END";
        const string MaxLength =
            "CASE WHEN lower(p.type) LIKE 'ntext%' THEN 536870911" +
            " WHEN lower(p.type) LIKE 'nvarchar(%' OR lower(p.type) LIKE 'nchar(%'" +
            " THEN CAST(substr(p.type, instr(p.type, '(') + 1) AS INTEGER) END";
        const string UserTables = " WHERE m.type = 'table' AND m.name NOT LIKE 'sqlite!_%' ESCAPE '!'";
        const string Columns = " FROM main.sqlite_master m JOIN pragma_table_info(m.name) p" + UserTables;

        internal const string InformationSchema =
            "CREATE TEMP VIEW information_schema_tables AS SELECT NULL AS TABLE_CATALOG, NULL AS TABLE_SCHEMA," +
            " m.name COLLATE SQLCE AS TABLE_NAME, 'TABLE' AS TABLE_TYPE FROM main.sqlite_master m" + UserTables + ";" +
            "CREATE TEMP VIEW information_schema_columns AS SELECT NULL AS TABLE_CATALOG, NULL AS TABLE_SCHEMA," +
            " m.name COLLATE SQLCE AS TABLE_NAME, p.name COLLATE SQLCE AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION," +
            " p.dflt_value AS COLUMN_DEFAULT, CASE WHEN p.\"notnull\" OR p.pk THEN 'NO' ELSE 'YES' END AS IS_NULLABLE," +
            " " + DataType + " AS DATA_TYPE, " + MaxLength + " AS CHARACTER_MAXIMUM_LENGTH" +
            Columns + " ORDER BY m.name, p.cid;" +
            // the columns of each table's primary key
            "CREATE TEMP VIEW information_schema_indexes AS SELECT NULL AS TABLE_CATALOG, NULL AS TABLE_SCHEMA," +
            " m.name COLLATE SQLCE AS TABLE_NAME, 'PK_' || m.name AS INDEX_NAME, 1 AS PRIMARY_KEY, 1 AS \"UNIQUE\"," +
            " p.pk AS ORDINAL_POSITION, p.name COLLATE SQLCE AS COLUMN_NAME" +
            Columns + " AND p.pk > 0;";

        static readonly Regex InformationSchemaName = new Regex(
            @"\binformation_schema\s*\.\s*(tables|columns|indexes)\b", RegexOptions.IgnoreCase);
        static readonly Regex CreateTable = new Regex(@"^\s*CREATE\s+TABLE\b", RegexOptions.IgnoreCase);
        static readonly Regex Identity = new Regex(
            @"\b(?:tinyint|smallint|int|bigint)\s+IDENTITY\s*\(\s*[-+]?\d+\s*,\s*[-+]?\d+\s*\)\s*PRIMARY\s+KEY\b",
            RegexOptions.IgnoreCase);
        static readonly Regex TextType = new Regex(
            @"\b(?:nvarchar|nchar|ntext)\b(?:\s*\(\s*\d+\s*\))?", RegexOptions.IgnoreCase);

        // Returns the SQLite text and the number of "?" markers in it.
        internal static string Translate(string sql, out int positional)
        {
            positional = 0;
            if (string.IsNullOrEmpty(sql))
                return sql;
            bool create = CreateTable.IsMatch(sql);
            var result = new StringBuilder(sql.Length + 32);
            int i = 0;
            while (i < sql.Length)
            {
                char c = sql[i];
                if (c == '\'' || c == '"' || c == '[')
                {
                    char close = c == '[' ? ']' : c;
                    int end = i + 1;
                    while (end < sql.Length)
                    {
                        if (sql[end] == close)
                        {
                            if (end + 1 < sql.Length && sql[end + 1] == close && close != ']')
                                end += 2;
                            else
                                break;
                        }
                        else
                            end++;
                    }
                    end = Math.Min(end + 1, sql.Length);
                    result.Append(sql, i, end - i);
                    i = end;
                    continue;
                }
                int next = i;
                while (next < sql.Length && sql[next] != '\'' && sql[next] != '"' && sql[next] != '[')
                    next++;
                string code = sql.Substring(i, next - i);
                code = InformationSchemaName.Replace(code, m => "information_schema_" + m.Groups[1].Value.ToLowerInvariant());
                if (create)
                {
                    code = Identity.Replace(code, "INTEGER PRIMARY KEY AUTOINCREMENT");
                    code = TextType.Replace(code, m => m.Value + " COLLATE SQLCE ");
                }
                if (code.IndexOf('?') >= 0)
                {
                    var numbered = new StringBuilder();
                    foreach (char k in code)
                    {
                        if (k == '?')
                            numbered.Append(PositionalPrefix).Append(positional++);
                        else
                            numbered.Append(k);
                    }
                    code = numbered.ToString();
                }
                result.Append(code);
                i = next;
            }
            return result.ToString();
        }

        // SQL Server Compact reports -1 for statements other than INSERT, UPDATE and DELETE.
        internal static bool ChangesRows(string sql)
        {
            return Regex.IsMatch(sql ?? "", @"^\s*(INSERT|UPDATE|DELETE)\b", RegexOptions.IgnoreCase);
        }
    }
}
