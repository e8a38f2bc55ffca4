// Stand-in for SQL Server Compact (System.Data.SqlServerCe), written from the parts' calls: the
// SqlCe* classes hand on to SQLite (Mono.Data.Sqlite). The connection string's Data Source names
// the SQLite file; command text in the SQL Server CE dialect is translated by SqlCeDialect.
using System.Collections.Generic;
using System.Data.Common;
using System.Linq;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data.SqlServerCe
{
    public sealed class SqlCeConnection : DbConnection
    {
        string connectionString;
        internal SqliteConnection Inner;

        public SqlCeConnection() { }
        public SqlCeConnection(string connectionString) { ConnectionString = connectionString; }

        /// <summary>Only the Data Source is handed on; the file must exist, as with SQL Server CE.</summary>
        public override string ConnectionString
        {
            get { return connectionString; }
            set
            {
                connectionString = value;
                var b = new DbConnectionStringBuilder { ConnectionString = value };
                object file;
                // Only Data Source is read here. Every other keyword is dropped, including the
                // Password that SQL Server CE applies to an encrypted file.
                b.TryGetValue("Data Source", out file);
                // a Windows path (as the parts write it) names the file at the same place under Mono
                string unix = Convert.ToString(file).Replace('\\', '/');
                if (IO.Path.DirectorySeparatorChar == '/' && IO.File.Exists(unix)) file = unix;
                Inner?.Dispose();
                Inner = new SqliteConnection(string.Format("Data Source={0};Version=3;FailIfMissing=True", file));
            }
        }

        public override string Database { get { return Inner.Database; } }
        public override string DataSource { get { return Inner.DataSource; } }
        public override string ServerVersion { get { return Inner.ServerVersion; } }
        public override ConnectionState State { get { return Inner.State; } }
        public override void ChangeDatabase(string databaseName) { Inner.ChangeDatabase(databaseName); }
        public override void Open() { Inner.Open(); }
        public override void Close() { Inner.Close(); }
        /// <summary>
        /// This hands back SQLite's own transaction, where SQL Server CE gives a SqlCeTransaction.
        /// A command's Transaction must therefore be one of these, because the command casts it to
        /// SqliteTransaction.
        /// </summary>
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) { return Inner.BeginTransaction(isolationLevel); }
        protected override DbCommand CreateDbCommand() { return new SqlCeCommand(null, this); }

        protected override void Dispose(bool disposing)
        {
            if (disposing) Inner?.Dispose();
            base.Dispose(disposing);
        }
    }

    public sealed class SqlCeCommand : DbCommand
    {
        readonly SqliteCommand inner = new SqliteCommand();
        SqlCeConnection connection;
        string text;

        public SqlCeCommand() { }
        public SqlCeCommand(string commandText, SqlCeConnection connection)
        {
            CommandText = commandText;
            Connection = connection;
        }

        /// <summary>Keeps the text as given; SQLite gets it translated.</summary>
        public override string CommandText
        {
            get { return text; }
            set { text = value; inner.CommandText = SqlCeDialect.Translate(value); }
        }

        public new SqlCeConnection Connection
        {
            get { return connection; }
            set { connection = value; inner.Connection = value?.Inner; }
        }

        protected override DbConnection DbConnection
        {
            get { return Connection; }
            set { Connection = (SqlCeConnection)value; }
        }

        public override int CommandTimeout { get { return inner.CommandTimeout; } set { inner.CommandTimeout = value; } }
        public override CommandType CommandType { get { return inner.CommandType; } set { inner.CommandType = value; } }
        public override bool DesignTimeVisible { get; set; }
        public override UpdateRowSource UpdatedRowSource { get { return inner.UpdatedRowSource; } set { inner.UpdatedRowSource = value; } }
        protected override DbParameterCollection DbParameterCollection { get { return inner.Parameters; } }
        protected override DbTransaction DbTransaction { get { return inner.Transaction; } set { inner.Transaction = (SqliteTransaction)value; } }

        public new SqlCeDataReader ExecuteReader() { return ExecuteReader(CommandBehavior.Default); }
        public new SqlCeDataReader ExecuteReader(CommandBehavior behavior) { return new SqlCeDataReader(inner.ExecuteReader(behavior)); }
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) { return ExecuteReader(behavior); }
        public override int ExecuteNonQuery() { return inner.ExecuteNonQuery(); }
        public override object ExecuteScalar() { return inner.ExecuteScalar(); }
        public override void Cancel() { inner.Cancel(); }
        public override void Prepare() { inner.Prepare(); }
        /// <summary>
        /// This gives a SqliteParameter, where SQL Server CE gives a SqlCeParameter. Parameters
        /// live in the inner SQLite command's own collection.
        /// </summary>
        protected override DbParameter CreateDbParameter() { return inner.CreateParameter(); }

        protected override void Dispose(bool disposing)
        {
            if (disposing) inner.Dispose();
            base.Dispose(disposing);
        }
    }

    /// <summary>Reads the rows of a SQLite reader.</summary>
    public sealed class SqlCeDataReader : DbDataReader
    {
        readonly DbDataReader r;
        internal SqlCeDataReader(DbDataReader reader) { r = reader; }

        public override object this[int ordinal] { get { return r[ordinal]; } }
        public override object this[string name] { get { return r[name]; } }
        public override int Depth { get { return r.Depth; } }
        public override int FieldCount { get { return r.FieldCount; } }
        public override bool HasRows { get { return r.HasRows; } }
        public override bool IsClosed { get { return r.IsClosed; } }
        public override int RecordsAffected { get { return r.RecordsAffected; } }
        public override bool GetBoolean(int ordinal) { return r.GetBoolean(ordinal); }
        public override byte GetByte(int ordinal) { return r.GetByte(ordinal); }
        public override long GetBytes(int ordinal, long dataOffset, byte[] buffer, int bufferOffset, int length) { return r.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length); }
        public override char GetChar(int ordinal) { return r.GetChar(ordinal); }
        public override long GetChars(int ordinal, long dataOffset, char[] buffer, int bufferOffset, int length) { return r.GetChars(ordinal, dataOffset, buffer, bufferOffset, length); }
        public override string GetDataTypeName(int ordinal) { return r.GetDataTypeName(ordinal); }
        public override DateTime GetDateTime(int ordinal) { return r.GetDateTime(ordinal); }
        public override decimal GetDecimal(int ordinal) { return r.GetDecimal(ordinal); }
        public override double GetDouble(int ordinal) { return r.GetDouble(ordinal); }
        public override Collections.IEnumerator GetEnumerator() { return new DbEnumerator(this); }
        public override Type GetFieldType(int ordinal) { return r.GetFieldType(ordinal); }
        public override float GetFloat(int ordinal) { return r.GetFloat(ordinal); }
        public override Guid GetGuid(int ordinal) { return r.GetGuid(ordinal); }
        public override short GetInt16(int ordinal) { return r.GetInt16(ordinal); }
        public override int GetInt32(int ordinal) { return r.GetInt32(ordinal); }
        public override long GetInt64(int ordinal) { return r.GetInt64(ordinal); }
        public override string GetName(int ordinal) { return r.GetName(ordinal); }
        public override int GetOrdinal(string name) { return r.GetOrdinal(name); }
        public override DataTable GetSchemaTable() { return r.GetSchemaTable(); }
        public override string GetString(int ordinal) { return r.GetString(ordinal); }
        public override object GetValue(int ordinal) { return r.GetValue(ordinal); }
        public override int GetValues(object[] values) { return r.GetValues(values); }
        public override bool IsDBNull(int ordinal) { return r.IsDBNull(ordinal); }
        public override bool NextResult() { return r.NextResult(); }
        public override bool Read() { return r.Read(); }
        public override void Close() { r.Close(); }
    }

    public sealed class SqlCeDataAdapter : DbDataAdapter
    {
        public SqlCeDataAdapter(string selectCommandText, SqlCeConnection selectConnection)
        {
            SelectCommand = new SqlCeCommand(selectCommandText, selectConnection);
        }

        public new SqlCeCommand SelectCommand { get { return (SqlCeCommand)base.SelectCommand; } set { base.SelectCommand = value; } }
        public new SqlCeCommand InsertCommand { get { return (SqlCeCommand)base.InsertCommand; } set { base.InsertCommand = value; } }
        public new SqlCeCommand UpdateCommand { get { return (SqlCeCommand)base.UpdateCommand; } set { base.UpdateCommand = value; } }

        public event EventHandler<RowUpdatingEventArgs> RowUpdating;
        protected override void OnRowUpdating(RowUpdatingEventArgs value) { RowUpdating?.Invoke(this, value); }
    }

    /// <summary>Builds INSERT/UPDATE/DELETE commands from the adapter's SELECT (its table's key columns).</summary>
    public sealed class SqlCeCommandBuilder : DbCommandBuilder
    {
        public SqlCeCommandBuilder(SqlCeDataAdapter adapter)
        {
            QuotePrefix = "[";
            QuoteSuffix = "]";
            DataAdapter = adapter;
        }

        public new SqlCeCommand GetInsertCommand() { return (SqlCeCommand)base.GetInsertCommand(); }
        public new SqlCeCommand GetUpdateCommand() { return (SqlCeCommand)base.GetUpdateCommand(); }

        protected override void ApplyParameterInfo(DbParameter parameter, DataRow row, StatementType statementType, bool whereClause)
        {
            if (!(row[SchemaTableColumn.ProviderType] is DBNull)) parameter.DbType = (DbType)Convert.ToInt32(row[SchemaTableColumn.ProviderType]);
        }

        protected override string GetParameterName(int parameterOrdinal) { return "@p" + parameterOrdinal; }
        protected override string GetParameterName(string parameterName) { return "@" + parameterName; }
        protected override string GetParameterPlaceholder(int parameterOrdinal) { return "@p" + parameterOrdinal; }

        protected override void SetRowUpdatingHandler(DbDataAdapter adapter)
        {
            var a = (SqlCeDataAdapter)adapter;
            if (adapter == DataAdapter) a.RowUpdating += Handler; else a.RowUpdating -= Handler;
        }

        void Handler(object sender, RowUpdatingEventArgs e) { RowUpdatingHandler(e); }
    }

    /// <summary>Translates the SQL Server CE dialect the parts write into SQLite's.</summary>
    static class SqlCeDialect
    {
        static readonly Regex NoLock = new Regex(@"\s*\bWITH\s*\(\s*NOLOCK\s*\)", RegexOptions.IgnoreCase);
        static readonly Regex GetDate = new Regex(@"\bGETDATE\s*\(\s*\)", RegexOptions.IgnoreCase);
        static readonly Regex Identity = new Regex(@"\b\w+\s+IDENTITY(\s*\(\s*\d+\s*,\s*\d+\s*\))?(\s+NOT\s+NULL)?\s+PRIMARY\s+KEY", RegexOptions.IgnoreCase);
        static readonly Regex Top = new Regex(@"^(\s*SELECT\s+(DISTINCT\s+)?)TOP\s*\(?\s*(\d+)\s*\)?\s+", RegexOptions.IgnoreCase);
        // outside string literals, a '+' with a string literal on either side joins strings
        static readonly Regex Concat = new Regex(@"('(?:[^']|'')*')|(?<='\s*)\+|\+(?=\s*')");
        static readonly Dictionary<string, string> DateParts = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { "ms", "/1000.0) || ' seconds" }, { "millisecond", "/1000.0) || ' seconds" }, { "s", ") || ' seconds" }, { "ss", ") || ' seconds" },
            { "second", ") || ' seconds" }, { "mi", ") || ' minutes" }, { "n", ") || ' minutes" }, { "minute", ") || ' minutes" },
            { "hh", ") || ' hours" }, { "hour", ") || ' hours" }, { "d", ") || ' days" }, { "dd", ") || ' days" }, { "day", ") || ' days" },
            { "m", ") || ' months" }, { "mm", ") || ' months" }, { "month", ") || ' months" }, { "yy", ") || ' years" }, { "yyyy", ") || ' years" }, { "year", ") || ' years" },
        };

        /// <summary>
        /// SQL Server CE runs its own dialect directly; here only the forms matched below are
        /// rewritten, in this order: hints, GETDATE and IDENTITY keys outside literals, then +
        /// joins, DATEADD and STR calls, then a leading TOP. Any other syntax reaches SQLite
        /// unchanged.
        /// </summary>
        public static string Translate(string sql)
        {
            if (string.IsNullOrEmpty(sql)) return sql;
            // string literals are left alone: translate only the text between them
            var parts = Regex.Split(sql, "('(?:[^']|'')*')");
            for (int i = 0; i < parts.Length; i += 2)
            {
                var p = NoLock.Replace(parts[i], "");
                p = GetDate.Replace(p, "datetime('now','localtime')");
                p = Identity.Replace(p, "INTEGER PRIMARY KEY AUTOINCREMENT");
                parts[i] = p;
            }
            sql = Concat.Replace(string.Concat(parts), m => m.Groups[1].Success ? m.Value : "||");
            // DATEADD comes back as text from strftime, not as a datetime value as in SQL Server
            // CE. For example, DATEADD(dd, 3, x) becomes strftime('%Y-%m-%d %H:%M:%f', x, ((3)) ||
            // ' days'). A date part not listed in DateParts throws KeyNotFoundException.
            sql = ReplaceCalls(sql, "DATEADD", a => string.Format("strftime('%Y-%m-%d %H:%M:%f', {2}, (({1}){0}')", DateParts[a[0]], a[1], a[2]));
            // STR(x, 8, 2) becomes printf('%8.2f', x). A missing length gives 10 and a missing
            // decimals count gives 0.
            sql = ReplaceCalls(sql, "STR", a => string.Format("printf('%{0}.{1}f', {2})", a.Length > 1 ? a[1] : "10", a.Length > 2 ? a[2] : "0", a[0]));
            var top = Top.Match(sql);
            // Only a TOP right after the text's first SELECT is moved, and it becomes a LIMIT at
            // the very end. For example, SELECT TOP (5) a FROM t; becomes SELECT a FROM t LIMIT 5,
            // while a TOP in a subquery stays as written.
            if (top.Success)
                sql = sql.Substring(0, top.Index) + top.Groups[1].Value + sql.Substring(top.Index + top.Length).TrimEnd().TrimEnd(';') + " LIMIT " + top.Groups[3].Value;
            return sql;
        }

        /// <summary>Replaces each NAME(args) outside string literals, arguments split at top-level commas.</summary>
        static string ReplaceCalls(string sql, string name, Func<string[], string> replace)
        {
            var call = new Regex(@"('(?:[^']|'')*')|\b" + name + @"\s*\(", RegexOptions.IgnoreCase);
            for (var m = call.Match(sql); m.Success; m = call.Match(sql, m.Index + 1))
            {
                if (m.Groups[1].Success) continue;
                var args = new List<string>();
                int depth = 0, start = m.Index + m.Length, i = start;
                for (; i < sql.Length; i++)
                {
                    char c = sql[i];
                    if (c == '\'') { i = sql.IndexOf('\'', i + 1); continue; }
                    if (c == '(') depth++;
                    else if (c == ')' && depth-- == 0) break;
                    else if (c == ',' && depth == 0) { args.Add(sql.Substring(start, i - start).Trim()); start = i + 1; }
                }
                args.Add(sql.Substring(start, i - start).Trim());
                sql = sql.Substring(0, m.Index) + replace(args.ToArray()) + sql.Substring(i + 1);
            }
            return sql;
        }
    }
}
