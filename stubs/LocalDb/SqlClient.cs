// Stand-in for SQL Server LocalDB, which does not run on this platform. It declares the
// System.Data.SqlClient members that the six programs call and hands them on to SQLite
// (Mono.Data.Sqlite). The file named by AttachDbFilename is opened as a SQLite database.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data.SqlClient
{
    public class SqlConnection : IDisposable
    {
        internal SqliteConnection Inner;

        public string ConnectionString { get; set; } = "";

        public void Open()
        {
            if (Inner != null)
                throw new InvalidOperationException("The connection was not closed. The connection's current state is open.");
            var file = Regex.Match(ConnectionString, @"AttachDbFilename\s*=\s*([^;]*)", RegexOptions.IgnoreCase).Groups[1].Value.Trim();
            if (!IO.File.Exists(file))
                throw new Exception("An attempt to attach an auto-named database for file " + file + " failed. The file does not exist.");
            // WAL lets 001 update through a second connection while a reader is open on the first.
            var cn = new SqliteConnection("Data Source=" + file + ";FailIfMissing=True;Journal Mode=Wal");
            try
            {
                cn.Open();
                using (var check = cn.CreateCommand())
                {
                    check.CommandText = "SELECT COUNT(*) FROM sqlite_master";
                    check.ExecuteScalar();
                }
            }
            catch (SqliteException ex)
            {
                cn.Dispose();
                throw new Exception("The database " + file + " cannot be opened: " + ex.Message, ex);
            }
            Inner = cn;
        }

        internal readonly List<SqlDataReader> Readers = new List<SqlDataReader>();

        public void Close()
        {
            if (Inner == null) return;
            // SQLite keeps a connection open while a statement of it is left unfinished.
            foreach (var reader in Readers.ToArray()) reader.Close();
            Inner.Dispose();
            Inner = null;
        }

        // The given code disposes the shared connection and then opens it again.
        public void Dispose() => Close();

        public SqlCommand CreateCommand() => new SqlCommand { Connection = this };
    }

    public class SqlParameterCollection
    {
        internal readonly List<KeyValuePair<string, object>> Items = new List<KeyValuePair<string, object>>();

        public void AddWithValue(string parameterName, object value) =>
            Items.Add(new KeyValuePair<string, object>(parameterName, value ?? DBNull.Value));

        public void Clear() => Items.Clear();
    }

    public class SqlCommand : IDisposable
    {
        public SqlConnection Connection { get; set; }
        public string CommandText { get; set; } = "";
        public SqlParameterCollection Parameters { get; } = new SqlParameterCollection();

        static SqlCommand() => SqliteFunction.RegisterFunction(typeof(NewId));

        SqliteCommand Build()
        {
            if (Connection?.Inner == null)
                throw new InvalidOperationException("ExecuteReader requires an open and available Connection.");
            var sql = ToSqlite(CommandText);
            var cmd = Connection.Inner.CreateCommand();
            cmd.CommandText = sql;
            foreach (var p in Parameters.Items)
                if (Regex.IsMatch(sql, Regex.Escape(p.Key) + @"\b"))
                    cmd.Parameters.AddWithValue(p.Key, p.Value);
            return cmd;
        }

        public SqlDataReader ExecuteReader()
        {
            var cmd = Build();
            return new SqlDataReader(Connection, cmd, cmd.ExecuteReader());
        }

        public int ExecuteNonQuery()
        {
            using (var cmd = Build())
                return cmd.ExecuteNonQuery();
        }

        // The given code disposes commands and then sets a new CommandText on them.
        public void Dispose() { }

        // SQLite has no N'...' literals: outside quotes, N' becomes '.
        static string ToSqlite(string sql)
        {
            var sb = new StringBuilder(sql.Length);
            bool quoted = false;
            for (int i = 0; i < sql.Length; i++)
            {
                char c = sql[i];
                if (c == '\'') quoted = !quoted;
                else if (!quoted && (c == 'N' || c == 'n') && i + 1 < sql.Length && sql[i + 1] == '\''
                         && (i == 0 || !(char.IsLetterOrDigit(sql[i - 1]) || sql[i - 1] == '_')))
                    continue;
                sb.Append(c);
            }
            // SQL Server lets ORDER BY name a selected table.column by its column name alone;
            // SQLite does so only for an alias, so each such column gets one.
            return Regex.Replace(sb.ToString(), @"^(\s*SELECT\s+(?:DISTINCT\s+)?)(.*?)(\sFROM\s)", m => m.Groups[1].Value
                + string.Join(",", m.Groups[2].Value.Split(',').Select(col => Regex.Replace(col, @"^\s*\w+\.(\w+)\s*$", "$0 AS $1")))
                + m.Groups[3].Value, RegexOptions.IgnoreCase | RegexOptions.Singleline);
        }

        [SqliteFunction(Name = "NEWID", Arguments = 0, FuncType = FunctionType.Scalar)]
        class NewId : SqliteFunction
        {
            public override object Invoke(object[] args) => Guid.NewGuid().ToString().ToUpperInvariant();
        }
    }

    public class SqlDataReader : IDisposable
    {
        readonly SqlConnection connection;
        readonly SqliteCommand command;
        readonly SqliteDataReader inner;

        internal SqlDataReader(SqlConnection connection, SqliteCommand command, SqliteDataReader reader)
        {
            this.connection = connection;
            this.command = command;
            inner = reader;
            connection.Readers.Add(this);
        }

        public object this[string name] => inner[name];

        public bool Read() => !inner.IsClosed && inner.Read();

        public void Close()
        {
            inner.Close();
            command.Dispose();
            connection.Readers.Remove(this);
        }

        public void Dispose() => Close();
    }
}
