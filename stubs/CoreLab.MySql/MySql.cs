// Stand-in for CoreLab.MySql, written for this project: MySqlConnection, MySqlCommand,
// MySqlDataAdapter and MySqlCommandBuilder as the data layer calls them, handing the work on to
// MySqlConnector (whose own classes are sealed, so these wrap them).
using System.Data;
using System.Data.Common;

namespace CoreLab.MySql
{
	public class MySqlConnection : DbConnection
	{
		internal readonly MySqlConnector.MySqlConnection Inner = new MySqlConnector.MySqlConnection();

		public MySqlConnection() { }
		public MySqlConnection(string connectionString) { ConnectionString = connectionString; }

		public override string ConnectionString { get => Inner.ConnectionString; set => Inner.ConnectionString = value; }
		public override string Database => Inner.Database;
		public override string DataSource => Inner.DataSource;
		public override string ServerVersion => Inner.ServerVersion;
		public override ConnectionState State => Inner.State;
		public override void ChangeDatabase(string databaseName) => Inner.ChangeDatabase(databaseName);
		public override void Open() => Inner.Open();
		public override void Close() => Inner.Close();
		protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) => new MySqlTransaction(this, Inner.BeginTransaction(isolationLevel));
		protected override DbCommand CreateDbCommand() => new MySqlCommand { Connection = this };

		protected override void Dispose(bool disposing)
		{
			if (disposing) Inner.Dispose();
			base.Dispose(disposing);
		}
	}

	/// <summary>A transaction whose Connection is the connection that began it.</summary>
	public class MySqlTransaction : DbTransaction
	{
		internal readonly MySqlConnector.MySqlTransaction Inner;
		private readonly MySqlConnection mConnection;

		internal MySqlTransaction(MySqlConnection connection, MySqlConnector.MySqlTransaction inner)
		{
			mConnection = connection;
			Inner = inner;
		}

		public override IsolationLevel IsolationLevel => Inner.IsolationLevel;
		protected override DbConnection DbConnection => mConnection;
		public override void Commit() => Inner.Commit();
		public override void Rollback() => Inner.Rollback();

		protected override void Dispose(bool disposing)
		{
			if (disposing) Inner.Dispose();
			base.Dispose(disposing);
		}
	}

	public class MySqlCommand : DbCommand
	{
		internal readonly MySqlConnector.MySqlCommand Inner = new MySqlConnector.MySqlCommand();
		private MySqlConnection mConnection;
		private MySqlTransaction mTransaction;

		public MySqlCommand() { }
		public MySqlCommand(string commandText, MySqlConnection connection) { CommandText = commandText; Connection = connection; }

		public override string CommandText { get => Inner.CommandText; set => Inner.CommandText = value; }
		public override int CommandTimeout { get => Inner.CommandTimeout; set => Inner.CommandTimeout = value; }
		public override CommandType CommandType { get => Inner.CommandType; set => Inner.CommandType = value; }
		public override bool DesignTimeVisible { get; set; }
		public override UpdateRowSource UpdatedRowSource { get => Inner.UpdatedRowSource; set => Inner.UpdatedRowSource = value; }

		protected override DbConnection DbConnection
		{
			get => mConnection;
			set
			{
				mConnection = (MySqlConnection)value;
				Inner.Connection = mConnection?.Inner;
			}
		}

		protected override DbTransaction DbTransaction
		{
			get => mTransaction;
			set
			{
				mTransaction = (MySqlTransaction)value;
				Inner.Transaction = mTransaction?.Inner;
			}
		}

		protected override DbParameterCollection DbParameterCollection => Inner.Parameters;
		public override void Cancel() => Inner.Cancel();
		public override int ExecuteNonQuery() => Inner.ExecuteNonQuery();
		public override object ExecuteScalar() => Inner.ExecuteScalar();
		public override void Prepare() => Inner.Prepare();
		protected override DbParameter CreateDbParameter() => Inner.CreateParameter();
		protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) => Inner.ExecuteReader(behavior);

		protected override void Dispose(bool disposing)
		{
			if (disposing) Inner.Dispose();
			base.Dispose(disposing);
		}
	}

	public class MySqlDataAdapter : DbDataAdapter
	{
		public event System.EventHandler<RowUpdatingEventArgs> RowUpdating;

		public MySqlDataAdapter() { }
		public MySqlDataAdapter(MySqlCommand selectCommand) { SelectCommand = selectCommand; }

		protected override void OnRowUpdating(RowUpdatingEventArgs value) => RowUpdating?.Invoke(this, value);
	}

	/// <summary>Writes the INSERT, UPDATE and DELETE of an adapter from its SELECT, as rows are updated.</summary>
	public class MySqlCommandBuilder : DbCommandBuilder
	{
		public MySqlCommandBuilder()
		{
			QuotePrefix = "`";
			QuoteSuffix = "`";
		}

		public MySqlCommandBuilder(MySqlDataAdapter adapter) : this() { DataAdapter = adapter; }

		public override string QuoteIdentifier(string unquotedIdentifier) => "`" + unquotedIdentifier.Replace("`", "``") + "`";
		protected override void ApplyParameterInfo(DbParameter parameter, DataRow row, StatementType statementType, bool whereClause) { }
		protected override string GetParameterName(int parameterOrdinal) => "@p" + parameterOrdinal;
		protected override string GetParameterName(string parameterName) => "@" + parameterName;
		protected override string GetParameterPlaceholder(int parameterOrdinal) => "@p" + parameterOrdinal;

		protected override void SetRowUpdatingHandler(DbDataAdapter adapter)
		{
			var mySqlAdapter = (MySqlDataAdapter)adapter;
			if (mySqlAdapter == DataAdapter) mySqlAdapter.RowUpdating -= OnRowUpdating;
			else mySqlAdapter.RowUpdating += OnRowUpdating;
		}

		private void OnRowUpdating(object sender, RowUpdatingEventArgs e) => RowUpdatingHandler(e);
	}
}
