// Stand-in for System.Data.OleDb (the members that src/PlugIn/ClassPlugIn.cs calls): a small working replacement
// written from this project's callers. It hands the given SQL Server dialect on to PostgreSQL through Npgsql:
// "Initial Catalog" names the database (lower-cased), the server is HIS_PG (a base Npgsql connection string).
// The schema (stubs/Databases/*.sql) holds GETDATE, DATEPART, ISNULL and text + text; here only `?` becomes @pN,
// DATEPART's unit keyword becomes text, and strings go as untyped values so PostgreSQL converts them as SQL Server does.
using System.Collections;
using System.Data.Common;
using System.Text;
using System.Text.RegularExpressions;
using Npgsql;
using NpgsqlTypes;

namespace System.Data.OleDb
{
	public class OleDbConnection
	{
		internal NpgsqlConnection pg;

		public OleDbConnection(string connectionString)
		{
			DbConnectionStringBuilder given = new DbConnectionStringBuilder();
			given.ConnectionString = connectionString;
			NpgsqlConnectionStringBuilder b = new NpgsqlConnectionStringBuilder(Server);
			b.Database = given["Initial Catalog"].ToString().ToLowerInvariant();
			pg = new NpgsqlConnection(b.ConnectionString);
		}

		internal static string Server
		{
			get { return Environment.GetEnvironmentVariable("HIS_PG") ?? "Host=localhost;Port=5432;Username=app;Password=app"; }
		}

		public ConnectionState State { get { return pg.State; } }
		public void Open() { pg.Open(); }
		public void Close() { pg.Close(); }
		public OleDbTransaction BeginTransaction() { return new OleDbTransaction(pg.BeginTransaction()); }
	}

	public class OleDbTransaction
	{
		internal NpgsqlTransaction pg;
		internal OleDbTransaction(NpgsqlTransaction pg) { this.pg = pg; }
	}

	public class OleDbParameterCollection
	{
		internal ArrayList values = new ArrayList();
		public void AddWithValue(string parameterName, object value) { values.Add(value); }
	}

	public class OleDbCommand
	{
		static readonly Regex datePart = new Regex(@"DATEPART\s*\(\s*(\w+)\s*,", RegexOptions.IgnoreCase);

		public OleDbCommand() { CommandType = CommandType.Text; Parameters = new OleDbParameterCollection(); }
		public OleDbCommand(string cmdText, OleDbConnection connection) : this() { CommandText = cmdText; Connection = connection; }

		public string CommandText { get; set; }
		public CommandType CommandType { get; set; }
		public OleDbConnection Connection { get; set; }
		public OleDbTransaction Transaction { get; set; }
		public OleDbParameterCollection Parameters { get; private set; }

		public int ExecuteNonQuery() { using (NpgsqlCommand c = ToPg()) return c.ExecuteNonQuery(); }
		public object ExecuteScalar() { using (NpgsqlCommand c = ToPg()) return c.ExecuteScalar(); }

		internal NpgsqlCommand ToPg()
		{
			StringBuilder sql = new StringBuilder();
			bool quoted = false;
			int n = 0;
			foreach (char ch in datePart.Replace(CommandText ?? "", "DATEPART('$1',"))
			{
				if (ch == '\'') quoted = !quoted;
				if (ch == '?' && !quoted) sql.Append("@p").Append(++n);
				else sql.Append(ch);
			}
			NpgsqlCommand c = new NpgsqlCommand(sql.ToString(), Connection.pg, Transaction == null ? null : Transaction.pg);
			c.CommandType = CommandType;
			for (int i = 0; i < Parameters.values.Count; i++)
			{
				object v = Parameters.values[i];
				if (v is string) c.Parameters.Add(new NpgsqlParameter("p" + (i + 1), NpgsqlDbType.Unknown) { Value = v });
				else c.Parameters.AddWithValue("p" + (i + 1), v ?? DBNull.Value);
			}
			return c;
		}
	}

	public class OleDbDataAdapter
	{
		public OleDbCommand SelectCommand { get; set; }
		public int Fill(DataTable dataTable) { return new NpgsqlDataAdapter(SelectCommand.ToPg()).Fill(dataTable); }
		public int Fill(DataSet dataSet) { return new NpgsqlDataAdapter(SelectCommand.ToPg()).Fill(dataSet); }
	}
}
