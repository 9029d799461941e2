// Stand-in for System.Data.OracleClient (the members that src/PlugIn/FormSelect.cs calls): a small working
// replacement written from this project's callers. It runs the given SQL (`:name` parameters, to_char) on the
// PostgreSQL database "his" of the server HIS_PG (see OleDb.cs); the connection string's server is not used.
using Npgsql;

namespace System.Data.OracleClient
{
	public class OracleConnection
	{
		internal NpgsqlConnection pg;

		public OracleConnection(string connectionString)
		{
			NpgsqlConnectionStringBuilder b = new NpgsqlConnectionStringBuilder(System.Data.OleDb.OleDbConnection.Server);
			b.Database = "his";
			pg = new NpgsqlConnection(b.ConnectionString);
		}

		public void Open() { pg.Open(); }
		public void Close() { pg.Close(); }
	}

	public class OracleParameter : NpgsqlParameter
	{
		public OracleParameter(string name, object value) : base(name, value) { }
	}

	public class OracleCommand
	{
		internal NpgsqlCommand pg;
		public OracleCommand(string commandText, OracleConnection connection) { pg = new NpgsqlCommand(commandText, connection.pg); }
		public NpgsqlParameterCollection Parameters { get { return pg.Parameters; } }
	}

	public class OracleDataAdapter
	{
		NpgsqlDataAdapter pg;
		public OracleDataAdapter(OracleCommand selectCommand) { pg = new NpgsqlDataAdapter(selectCommand.pg); }
		public int Fill(DataTable dataTable) { return pg.Fill(dataTable); }
	}
}
