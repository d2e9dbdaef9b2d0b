// Stands in for System.Data.OleDb, which Mono does not implement, and for the Jet engine: only what
// the GridSpell page calls, done through Mono.Data.Sqlite on the SQLite file that "Data Source=" names.
using System.Collections;
using System.Collections.Generic;
using System.Data.Common;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace System.Data.OleDb
{
	public class OleDbConnection
	{
		internal readonly SqliteConnection Connection = new SqliteConnection();

		/// <summary>An OLE DB connection string; only its Data Source is used.</summary>
		public string ConnectionString { get; set; }

		public void Open()
		{
			DbConnectionStringBuilder settings = new DbConnectionStringBuilder { ConnectionString = ConnectionString };
			Connection.ConnectionString = "Data Source=" + settings["Data Source"];
			Connection.Open();
		}

		public void Close()
		{
			Connection.Close();
		}
	}

	public class OleDbCommand
	{
		readonly string sql;
		readonly OleDbConnection connection;

		static OleDbCommand()
		{
			SqliteFunction.RegisterFunction(typeof(NowFunction));
		}

		public OleDbCommand(string sql, OleDbConnection connection)
		{
			this.sql = sql;
			this.connection = connection;
		}

		public OleDbParameterCollection Parameters { get; } = new OleDbParameterCollection();

		public OleDbDataReader ExecuteReader()
		{
			return new OleDbDataReader(Create().ExecuteReader());
		}

		public int ExecuteNonQuery()
		{
			return Create().ExecuteNonQuery();
		}

		/// <summary>OLE DB binds parameters by position: each named or ? placeholder takes the next one.</summary>
		SqliteCommand Create()
		{
			SqliteCommand command = new SqliteCommand(Regex.Replace(sql, @"@\w+|\?", "?"), connection.Connection);
			foreach (object value in Parameters.Values)
				command.Parameters.Add(new SqliteParameter { Value = value });
			return command;
		}
	}

	/// <summary>Enumerates its rows as records, so a DataGrid binds to it.</summary>
	public class OleDbDataReader : IEnumerable
	{
		readonly DbDataReader reader;

		internal OleDbDataReader(DbDataReader reader) { this.reader = reader; }

		public IEnumerator GetEnumerator() { return reader.GetEnumerator(); }
	}

	public class OleDbParameterCollection
	{
		internal readonly List<object> Values = new List<object>();

		public void Add(string name, object value)
		{
			Values.Add(value);
		}
	}

	/// <summary>Jet's Now(): the local date and time.</summary>
	[SqliteFunction(Name = "Now", Arguments = 0, FuncType = FunctionType.Scalar)]
	class NowFunction : SqliteFunction
	{
		public override object Invoke(object[] args)
		{
			return DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
		}
	}
}
