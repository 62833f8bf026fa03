// Stand-in for System.Data.OleDb with the Jet (Access) engine, which Mono does not implement
// ("OleDb is not implemented") and which no Linux machine has. It holds only the members the DAL
// calls and hands the work to SQLite through Mono.Data.Sqlite (part of mono-complete). The DAL
// compiles these sources in, so they take the place of System.Data's types of the same names.
// It does for the DAL's SQL what Jet does: positional parameters (also bare unknown names in a
// VALUES list), TOP n, DISTINCTROW, Format$, Year, DatePart, a date minus days, and Date/Time
// columns that take date text or DateTime values and give back DateTime. A database file that is
// missing is made from the schema Data\<name>.sql beside the program, as an installer would have
// put the .mdb there.
using System.Collections;
using System.Collections.Generic;
using System.Data.Common;
using System.Globalization;
using System.IO;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
    /// <summary>
    /// This enum has only five members, numbered 0 to 4. In System.Data.OleDb, Integer, Double,
    /// Date, LongVarChar and LongVarWChar carry the OLE DB codes 3, 5, 7, 201 and 203.
    /// </summary>
    public enum OleDbType
    {
        Integer,
        Double,
        Date,
        LongVarChar,
        LongVarWChar
    }

    public class OleDbParameter
    {
        public OleDbParameter(string name, object value)
        {
            ParameterName = name;
            Value = value;
        }

        public OleDbParameter(string name, OleDbType type)
        {
            ParameterName = name;
            OleDbType = type;
        }

        public string ParameterName { get; set; }

        /// <summary>
        /// This property is null for a parameter built from a value. System.Data.OleDb's property
        /// is not nullable and infers the type from the value.
        /// </summary>
        public OleDbType? OleDbType { get; set; }

        public object Value { get; set; }
    }

    public class OleDbParameterCollection : IEnumerable<OleDbParameter>
    {
        private readonly List<OleDbParameter> items = new List<OleDbParameter>();

        public void AddRange(OleDbParameter[] values)
        {
            items.AddRange(values);
        }

        public OleDbParameter Add(string name, OleDbType type)
        {
            OleDbParameter parameter = new OleDbParameter(name, type);
            items.Add(parameter);
            return parameter;
        }

        public OleDbParameter Add(string name, OleDbType type, int size)
        {
            // The size is ignored here, whereas System.Data.OleDb stores it in the parameter's
            // Size.
            return Add(name, type);
        }

        public OleDbParameter AddWithValue(string name, object value)
        {
            OleDbParameter parameter = new OleDbParameter(name, value);
            items.Add(parameter);
            return parameter;
        }

        public IEnumerator<OleDbParameter> GetEnumerator()
        {
            return items.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return items.GetEnumerator();
        }
    }

    public class OleDbConnection : IDisposable
    {
        private readonly string path;

        internal SqliteConnection Inner;

        /// <summary>
        /// Only the Data Source key is read, and Provider and every other key are ignored.
        /// System.Data.OleDb rejects a connection string without a Provider.
        /// </summary>
        public OleDbConnection(string connectionString)
        {
            string source = null;
            foreach (string part in connectionString.Split(';'))
            {
                int eq = part.IndexOf('=');
                if (eq > 0 && part.Substring(0, eq).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase))
                {
                    source = part.Substring(eq + 1).Trim();
                }
            }
            string dataDirectory = AppDomain.CurrentDomain.GetData("DataDirectory") as string ?? AppDomain.CurrentDomain.BaseDirectory;
            source = source.Replace("|DataDirectory|", dataDirectory + "\\").Replace('\\', Path.DirectorySeparatorChar);
            path = Path.GetFullPath(source);
        }

        public ConnectionState State
        {
            get { return Inner == null ? ConnectionState.Closed : Inner.State; }
        }

        public void Open()
        {
            // With System.Data.OleDb, Jet fails to open a file that is missing; here that case
            // creates the folder and goes on.
            bool create = !File.Exists(path);
            if (create)
            {
                Directory.CreateDirectory(Path.GetDirectoryName(path));
            }
            Inner = new SqliteConnection("Data Source=" + path + ";Version=3;Default Timeout=30");
            Inner.Open();
            if (create)
            {
                string schema = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", Path.GetFileNameWithoutExtension(path) + ".sql");
                using (SqliteCommand command = new SqliteCommand(File.ReadAllText(schema), Inner))
                {
                    command.ExecuteNonQuery();
                }
            }
        }

        public void Close()
        {
            if (Inner != null)
            {
                Inner.Close();
            }
        }

        public void Dispose()
        {
            if (Inner != null)
            {
                Inner.Dispose();
                Inner = null;
            }
        }
    }

    public class OleDbCommand
    {
        private readonly string sql;

        private readonly OleDbConnection connection;

        public OleDbCommand(string sql, OleDbConnection connection)
        {
            this.sql = sql;
            this.connection = connection;
            Parameters = new OleDbParameterCollection();
        }

        public OleDbParameterCollection Parameters { get; private set; }

        public OleDbDataReader ExecuteReader(CommandBehavior behavior)
        {
            return new OleDbDataReader(CreateCommand().ExecuteReader(behavior));
        }

        public object ExecuteScalar()
        {
            return JetSql.ToJetValue(CreateCommand().ExecuteScalar(), null);
        }

        public int ExecuteNonQuery()
        {
            return CreateCommand().ExecuteNonQuery();
        }

        private SqliteCommand CreateCommand()
        {
            List<OleDbParameter> parameters = new List<OleDbParameter>(Parameters);
            // System.Data.OleDb hands the command text to the provider unchanged. Here JetSql
            // rewrites it first, and each parameter is bound as @p0, @p1 and so on in collection
            // order.
            SqliteCommand command = new SqliteCommand(JetSql.Translate(sql, parameters.Count), connection.Inner);
            for (int i = 0; i < parameters.Count; i++)
            {
                command.Parameters.Add(new SqliteParameter("@p" + i, JetSql.ToSqliteValue(parameters[i])));
            }
            return command;
        }
    }

    public class OleDbDataAdapter
    {
        private readonly OleDbCommand command;

        public OleDbDataAdapter(OleDbCommand command)
        {
            this.command = command;
        }

        public int Fill(DataSet dataSet)
        {
            // System.Data.OleDb's adapter takes column types from the reader's schema. Here a
            // column takes the type of its first non-null value, and a column whose type comes out
            // as object becomes string.
            DataTable table = new DataTable("Table");
            using (OleDbDataReader reader = command.ExecuteReader(CommandBehavior.Default))
            {
                List<object[]> rows = new List<object[]>();
                while (reader.Read())
                {
                    object[] row = new object[reader.FieldCount];
                    reader.GetValues(row);
                    rows.Add(row);
                }
                for (int i = 0; i < reader.FieldCount; i++)
                {
                    Type type = reader.GetFieldType(i);
                    foreach (object[] row in rows)
                    {
                        if (!(row[i] is DBNull))
                        {
                            type = row[i].GetType();
                            break;
                        }
                    }
                    string name = reader.GetName(i);
                    // A repeated column name gets "1" appended until it is unique, so a third
                    // "Name" becomes "Name11".
                    while (table.Columns.Contains(name))
                    {
                        name += "1";
                    }
                    table.Columns.Add(name, type == typeof(object) ? typeof(string) : type);
                }
                foreach (object[] row in rows)
                {
                    table.Rows.Add(row);
                }
            }
            dataSet.Tables.Add(table);
            return table.Rows.Count;
        }
    }

    /// <summary>
    /// A reader over SQLite's that gives values as Jet does: whole numbers as Int32, Date/Time
    /// columns as DateTime.
    /// </summary>
    public class OleDbDataReader : DbDataReader
    {
        private readonly SqliteDataReader inner;

        internal OleDbDataReader(SqliteDataReader inner)
        {
            this.inner = inner;
        }

        public override object this[int ordinal] { get { return GetValue(ordinal); } }
        public override object this[string name] { get { return GetValue(GetOrdinal(name)); } }
        public override int Depth { get { return inner.Depth; } }
        public override int FieldCount { get { return inner.FieldCount; } }
        public override bool HasRows { get { return inner.HasRows; } }
        public override bool IsClosed { get { return inner.IsClosed; } }
        public override int RecordsAffected { get { return inner.RecordsAffected; } }

        public override void Close() { inner.Close(); }
        public override bool Read() { return inner.Read(); }
        public override bool NextResult() { return inner.NextResult(); }
        public override string GetName(int ordinal) { return inner.GetName(ordinal); }
        public override int GetOrdinal(string name) { return inner.GetOrdinal(name); }
        public override string GetDataTypeName(int ordinal) { return inner.GetDataTypeName(ordinal); }
        public override bool IsDBNull(int ordinal) { return inner.IsDBNull(ordinal); }
        public override IEnumerator GetEnumerator() { return new DbEnumerator(this); }

        public override Type GetFieldType(int ordinal)
        {
            Type type = inner.GetFieldType(ordinal);
            return type == typeof(long) ? typeof(int) : type;
        }

        public override object GetValue(int ordinal)
        {
            return JetSql.ToJetValue(inner.IsDBNull(ordinal) ? DBNull.Value : inner.GetValue(ordinal), inner.GetDataTypeName(ordinal));
        }

        public override int GetValues(object[] values)
        {
            int count = Math.Min(values.Length, FieldCount);
            for (int i = 0; i < count; i++)
            {
                values[i] = GetValue(i);
            }
            return count;
        }

        public override bool GetBoolean(int ordinal) { return Convert.ToBoolean(GetValue(ordinal)); }
        public override byte GetByte(int ordinal) { return Convert.ToByte(GetValue(ordinal)); }
        public override char GetChar(int ordinal) { return Convert.ToChar(GetValue(ordinal)); }
        public override DateTime GetDateTime(int ordinal) { return Convert.ToDateTime(GetValue(ordinal)); }
        public override decimal GetDecimal(int ordinal) { return Convert.ToDecimal(GetValue(ordinal)); }
        public override double GetDouble(int ordinal) { return Convert.ToDouble(GetValue(ordinal)); }
        public override float GetFloat(int ordinal) { return Convert.ToSingle(GetValue(ordinal)); }
        public override Guid GetGuid(int ordinal) { return inner.GetGuid(ordinal); }
        public override short GetInt16(int ordinal) { return Convert.ToInt16(GetValue(ordinal)); }
        public override int GetInt32(int ordinal) { return Convert.ToInt32(GetValue(ordinal)); }
        public override long GetInt64(int ordinal) { return Convert.ToInt64(GetValue(ordinal)); }
        public override string GetString(int ordinal) { return Convert.ToString(GetValue(ordinal)); }
        public override long GetBytes(int ordinal, long dataOffset, byte[] buffer, int bufferOffset, int length) { return inner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length); }
        public override long GetChars(int ordinal, long dataOffset, char[] buffer, int bufferOffset, int length) { return inner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length); }
    }

    /// <summary>
    /// Jet's SQL dialect and values, turned into SQLite's.
    /// </summary>
    internal static class JetSql
    {
        private const string DateFormat = "yyyy-MM-dd HH:mm:ss";

        private static readonly Regex Parameter = new Regex(@"'[^']*'|""[^""]*""|\[[^\]]*\]|@\w+");
        private static readonly Regex InsertValues = new Regex(@"^(\s*insert\b.*?\bvalues\s*\()(.*)(\)\s*;?\s*)$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
        private static readonly Regex Identifier = new Regex(@"^[A-Za-z_]\w*$");
        private static readonly Regex Top = new Regex(@"\bselect\s+(distinctrow\s+)?top\s+(\d+)\s+", RegexOptions.IgnoreCase);
        private static readonly Regex Format = new Regex(@"Format\$\(([^,()]+),\s*'([^']*)'\)", RegexOptions.IgnoreCase);
        private static readonly Regex Year = new Regex(@"\bYear\(([^()]+)\)", RegexOptions.IgnoreCase);
        private static readonly Regex DatePart = new Regex(@"\bDatePart\(\s*'(\w+)'\s*,\s*([^()]+)\)", RegexOptions.IgnoreCase);
        private static readonly Regex MinusDays = new Regex(@"^(.+?)\s*-\s*(\d+)$");

        internal static string Translate(string sql, int parameterCount)
        {
            // Jet takes a bare name that is no column, as in a VALUES list, for a parameter.
            Match insert = InsertValues.Match(sql);
            if (insert.Success)
            {
                string[] values = insert.Groups[2].Value.Split(',');
                for (int i = 0; i < values.Length; i++)
                {
                    if (Identifier.IsMatch(values[i].Trim()))
                    {
                        values[i] = "@" + values[i].Trim();
                    }
                }
                sql = insert.Groups[1].Value + string.Join(",", values) + insert.Groups[3].Value;
            }
            // Parameters bind by position, whatever their names.
            int index = 0;
            sql = Parameter.Replace(sql, m => m.Value[0] == '@' && index < parameterCount ? "@p" + index++ : m.Value);

            string limit = null;
            sql = Top.Replace(sql, m =>
            {
                limit = m.Groups[2].Value;
                return "select ";
            });
            sql = Regex.Replace(sql, @"\bdistinctrow\s+", "", RegexOptions.IgnoreCase);
            sql = Format.Replace(sql, m =>
            {
                string date = DateArgument(m.Groups[1].Value);
                switch (m.Groups[2].Value)
                {
                    case "mm": return "strftime('%m', " + date + ")";
                    case "yyyy": return "strftime('%Y', " + date + ")";
                    case "\\Qq": return "('Q' || " + Quarter(date) + ")";
                    default: throw new NotSupportedException("Format$ " + m.Groups[2].Value);
                }
            });
            sql = Year.Replace(sql, m => "cast(strftime('%Y', " + DateArgument(m.Groups[1].Value) + ") as integer)");
            sql = DatePart.Replace(sql, m =>
            {
                string date = DateArgument(m.Groups[2].Value);
                switch (m.Groups[1].Value.ToLowerInvariant())
                {
                    case "m": return Month(date);
                    case "q": return Quarter(date);
                    // The week of the year, weeks starting on Sunday, week 1 holding 1 January.
                    case "ww": return "((cast(strftime('%j', " + date + ") as integer) + cast(strftime('%w', " + date + ", 'start of year') as integer) - 1) / 7 + 1)";
                    default: throw new NotSupportedException("DatePart " + m.Groups[1].Value);
                }
            });
            if (limit != null)
            {
                sql = sql.TrimEnd().TrimEnd(';') + " LIMIT " + limit;
            }
            return sql;
        }

        private static string DateArgument(string argument)
        {
            Match m = MinusDays.Match(argument.Trim());
            return m.Success ? "datetime(" + m.Groups[1].Value + ", '-" + m.Groups[2].Value + " days')" : argument.Trim();
        }

        private static string Month(string date)
        {
            return "cast(strftime('%m', " + date + ") as integer)";
        }

        private static string Quarter(string date)
        {
            return "((" + Month(date) + " + 2) / 3)";
        }

        /// <summary>
        /// A date, or text that a user's date and time or the program's yyyy-MM-dd HH:mm:ss
        /// make, goes in as date text that sorts and compares as a date.
        /// </summary>
        internal static object ToSqliteValue(OleDbParameter parameter)
        {
            object value = parameter.Value ?? DBNull.Value;
            DateTime date;
            if (value is DateTime)
            {
                return ((DateTime)value).ToString(DateFormat, CultureInfo.InvariantCulture);
            }
            string text = value as string;
            if (text != null && (DateTime.TryParseExact(text, DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, out date)
                || DateTime.TryParseExact(text, CultureInfo.CurrentCulture.DateTimeFormat.GetAllDateTimePatterns('G'), CultureInfo.CurrentCulture, DateTimeStyles.None, out date)
                || (parameter.OleDbType == OleDbType.Date && DateTime.TryParse(text, out date))))
            {
                return date.ToString(DateFormat, CultureInfo.InvariantCulture);
            }
            return value;
        }

        internal static object ToJetValue(object value, string declaredType)
        {
            if (value is long && (long)value >= int.MinValue && (long)value <= int.MaxValue)
            {
                return (int)(long)value;
            }
            if (value is string && declaredType != null && declaredType.Equals("DATETIME", StringComparison.OrdinalIgnoreCase))
            {
                return DateTime.ParseExact((string)value, DateFormat, CultureInfo.InvariantCulture);
            }
            return value;
        }
    }
}
