// Stand-in for the Oracle managed data provider (no Oracle server or .NET Framework ODP.NET package
// can be had here). Only the members that CCMService.DAL calls; the work is handed on to PostgreSQL
// through Npgsql.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Globalization;
using System.Linq;
using System.Net.Sockets;
using Npgsql;
using NpgsqlTypes;

namespace Oracle.ManagedDataAccess.Client
{
    /// <summary>
    /// This stub has only five members, where the provider's enum has many more.
    /// </summary>
    public enum OracleDbType { Blob, Char, Date, Decimal, RefCursor }

    public class OracleException : DbException
    {
        public OracleException(int number, string message, Exception inner) : base(message, inner) { Number = number; }

        public int Number { get; }

        // The Oracle error number that carries the same meaning as PostgreSQL's refusal of a login.
        internal static Exception FromLogin(Exception ex)
        {
            if (ex is PostgresException pg)
            {
                switch (pg.SqlState)
                {
                    case "28P01": return new OracleException(1017, pg.MessageText, ex);
                    case "28000": return new OracleException(28000, pg.MessageText, ex);
                    case "53300": return new OracleException(19, pg.MessageText, ex);
                    case "57P03": return new OracleException(1033, pg.MessageText, ex);
                }
                // Server errors not listed above get Number 0 here, whereas the provider reports
                // the ORA number the server raised.
                return new OracleException(0, pg.MessageText, ex);
            }
            if (ex is NpgsqlException && ex.InnerException is SocketException)
                return new OracleException(12203, ex.Message, ex);
            return ex;
        }
    }

    public sealed class OracleConnection : IDisposable
    {
        internal NpgsqlConnection Inner;

        public string ConnectionString { get; set; } = string.Empty;

        public ConnectionState State => Inner == null ? ConnectionState.Closed : Inner.State;

        // "Data Source=host:port/database;User Id=..;Password=..;Pooling=.." in Npgsql's terms.
        private string NpgsqlConnectionString()
        {
            // Only the host:port/database form of Data Source is read here. The provider also
            // accepts TNS aliases and connect descriptors, which this code does not parse.
            var given = new DbConnectionStringBuilder { ConnectionString = ConnectionString };
            var target = new NpgsqlConnectionStringBuilder();
            string source = given.TryGetValue("Data Source", out var ds) ? ds.ToString() : string.Empty;
            string hostPort = source.Split('/')[0];
            target.Database = source.Contains("/") ? source.Substring(source.IndexOf('/') + 1) : null;
            target.Host = hostPort.Split(':')[0];
            if (hostPort.Contains(":")) target.Port = int.Parse(hostPort.Split(':')[1]);
            if (given.TryGetValue("User Id", out var user)) target.Username = user.ToString();
            if (given.TryGetValue("Password", out var password)) target.Password = password.ToString();
            if (given.TryGetValue("Pooling", out var pooling)) target.Pooling = bool.Parse(pooling.ToString());
            return target.ConnectionString;
        }

        public void Open()
        {
            // Like the provider's, a disposed connection can't be opened again.
            if (disposed) throw new ObjectDisposedException(nameof(OracleConnection));
            Inner?.Dispose();
            Inner = new NpgsqlConnection(NpgsqlConnectionString());
            try
            {
                Inner.Open();
            }
            catch (Exception ex)
            {
                throw OracleException.FromLogin(ex);
            }
        }

        // Opens with the current credentials, then sets the user's password to newPassword.
        public void OpenWithNewPassword(string newPassword)
        {
            // The provider's version sets the new password while logging on with an expired one.
            // This one must first log on with the current password, then alters the role and keeps
            // the new password in ConnectionString.
            Open();
            using (var cmd = new NpgsqlCommand(
                "SELECT set_config('ccm.new_password', @p, true); " +
                "DO $$ BEGIN EXECUTE format('ALTER ROLE %I PASSWORD %L', current_user, current_setting('ccm.new_password')); END $$", Inner))
            {
                cmd.Parameters.AddWithValue("p", newPassword);
                cmd.ExecuteNonQuery();
            }
            var builder = new DbConnectionStringBuilder { ConnectionString = ConnectionString };
            builder["Password"] = newPassword;
            ConnectionString = builder.ConnectionString;
        }

        public OracleTransaction BeginTransaction() => new OracleTransaction(Inner.BeginTransaction(), this);

        public void Close() => Inner?.Close();

        private bool disposed;

        public void Dispose()
        {
            Inner?.Dispose();
            Inner = null;
            disposed = true;
        }
    }

    public sealed class OracleTransaction
    {
        internal readonly NpgsqlTransaction Inner;

        internal OracleTransaction(NpgsqlTransaction inner, OracleConnection connection) { Inner = inner; Connection = connection; }

        // The connection, or null once the transaction is committed or rolled back.
        public OracleConnection Connection { get; private set; }

        public void Commit() { Inner.Commit(); Connection = null; }

        public void Rollback() { Inner.Rollback(); Connection = null; }
    }

    public sealed class OracleParameter
    {
        public string ParameterName { get; set; }
        public OracleDbType OracleDbType { get; set; }
        public ParameterDirection Direction { get; set; } = ParameterDirection.Input;
        public int Size { get; set; }
        public object Value { get; set; }

        // The value as the provider converts it: numbers and dates given as text are parsed.
        internal NpgsqlParameter ToNpgsql()
        {
            var p = new NpgsqlParameter { ParameterName = ParameterName.TrimStart(':') };
            object value = Value ?? DBNull.Value;
            bool text = value is string;
            switch (OracleDbType)
            {
                case OracleDbType.Blob: p.NpgsqlDbType = NpgsqlDbType.Bytea; break;
                case OracleDbType.Decimal:
                    p.NpgsqlDbType = NpgsqlDbType.Numeric;
                    if (text) value = decimal.Parse((string)value, CultureInfo.CurrentCulture);
                    break;
                case OracleDbType.Date:
                    p.NpgsqlDbType = NpgsqlDbType.Timestamp;
                    if (text) value = DateTime.Parse((string)value, CultureInfo.CurrentCulture);
                    break;
                default: p.NpgsqlDbType = NpgsqlDbType.Text; break;
            }
            p.Value = value;
            return p;
        }
    }

    public sealed class OracleParameterCollection
    {
        private readonly List<OracleParameter> items = new List<OracleParameter>();

        public OracleParameter this[int index] => items[index];

        internal IEnumerable<OracleParameter> All => items;

        public OracleParameter Add(OracleParameter parameter)
        {
            items.Add(parameter);
            return parameter;
        }

        public OracleParameter Add(string name, OracleDbType type) =>
            Add(new OracleParameter { ParameterName = name, OracleDbType = type });

        public OracleParameter Add(string name, OracleDbType type, int size) =>
            Add(new OracleParameter { ParameterName = name, OracleDbType = type, Size = size });

        public OracleParameter Add(string name, OracleDbType type, ParameterDirection direction) =>
            Add(new OracleParameter { ParameterName = name, OracleDbType = type, Direction = direction });
    }

    public sealed class OracleCommand : IDisposable
    {
        public OracleCommand() { }

        public OracleCommand(string commandText, OracleConnection connection)
        {
            CommandText = commandText;
            Connection = connection;
        }

        public string CommandText { get; set; }
        public OracleConnection Connection { get; set; }
        public OracleTransaction Transaction { get; set; }
        public CommandType CommandType { get; set; } = CommandType.Text;
        public OracleParameterCollection Parameters { get; } = new OracleParameterCollection();

        private static bool IsOutput(OracleParameter p) => p.Direction == ParameterDirection.Output;

        // A stored procedure is run as CALL name(...), its outputs passed as NULL; RefCursor outputs
        // of a text command are not sent, its result sets standing for the cursors.
        internal NpgsqlCommand ToNpgsql()
        {
            var cmd = new NpgsqlCommand { Connection = Connection.Inner, Transaction = Transaction?.Inner };
            if (CommandType == CommandType.StoredProcedure)
            {
                var args = Parameters.All.Select(p => IsOutput(p) ? "NULL" : ":" + p.ParameterName.TrimStart(':'));
                cmd.CommandText = "CALL " + CommandText + "(" + string.Join(", ", args) + ")";
            }
            else
            {
                cmd.CommandText = CommandText;
            }
            // Parameters are bound by name here, as Npgsql does, whereas the provider binds by
            // position unless BindByName is set.
            foreach (var p in Parameters.All.Where(p => !IsOutput(p)))
                cmd.Parameters.Add(p.ToNpgsql());
            return cmd;
        }

        public int ExecuteNonQuery()
        {
            using (var cmd = ToNpgsql())
            {
                if (CommandType != CommandType.StoredProcedure) return cmd.ExecuteNonQuery();
                using (var reader = cmd.ExecuteReader())
                {
                    var outputs = Parameters.All.Where(IsOutput).ToList();
                    if (outputs.Count > 0 && reader.Read())
                    {
                        for (int i = 0; i < outputs.Count; i++)
                        {
                            object value = reader.GetValue(i);
                            // CHAR keeps its fixed length: blank-padded to its size.
                            if (outputs[i].OracleDbType == OracleDbType.Char && value is string s && outputs[i].Size > 0)
                                value = s.PadRight(outputs[i].Size);
                            outputs[i].Value = value;
                        }
                    }
                    return -1;
                }
            }
        }

        public object ExecuteScalar()
        {
            using (var cmd = ToNpgsql()) return cmd.ExecuteScalar();
        }

        /// <summary>
        /// Disposing does nothing in this stub, unlike the provider's command, which frees its
        /// resources. Each execution here disposes its own Npgsql command.
        /// </summary>
        public void Dispose() { }
    }

    public sealed class OracleDataAdapter : IDisposable
    {
        public OracleDataAdapter() { }

        public OracleDataAdapter(string selectCommandText, OracleConnection connection)
        {
            SelectCommand = new OracleCommand(selectCommandText, connection);
        }

        public OracleCommand SelectCommand { get; set; }

        private int Run(Func<NpgsqlDataAdapter, int> fill)
        {
            using (var cmd = SelectCommand.ToNpgsql())
            using (var adapter = new NpgsqlDataAdapter(cmd))
                return fill(adapter);
        }

        public int Fill(DataTable table) => Run(a => a.Fill(table));

        public int Fill(DataSet dataSet) => Run(a => a.Fill(dataSet));

        public int Fill(DataSet dataSet, string srcTable) => Run(a => a.Fill(dataSet, srcTable));

        public void Dispose() { }
    }
}
