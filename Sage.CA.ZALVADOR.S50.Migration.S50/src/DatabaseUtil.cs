/*
 * Runs SQL text queries against the one shared connection held by ConnectionManager.Instance, and
 * opens or closes that connection for a company file. Each query method reads GlobalOperation,
 * returns a failure value at once when it is null, then locks on the connection object so that
 * commands from different threads run one at a time. The three query methods bind Query.Filter
 * items as parameters in list order and report any exception through Status.Error instead of
 * throwing. Opening asks the connection-manager service for host and port before
 * ConnectionManager.Connect builds the ODBC connection.
 */
using System;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Simply.ConnectionManagerService;
using System.Data;
using System.Data.Common;
using System.Data.Odbc;
using System.Threading.Tasks;
using System.Windows.Forms;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Holds no state of its own; every instance works on the same ConnectionManager connection.
    /// </summary>
    public class DatabaseUtil
    {
        #region Query
        /// <summary>
        /// Returns null only when there is no connection object; on a query error the error is
        /// logged and the DataSet is returned anyway, empty or partly filled, so an empty DataSet
        /// does not by itself mean zero rows.
        /// </summary>
        public DataSet RunSelectQuery(Query query)
        {
            DataSet dataset = new DataSet();
            IDbConnection con = ConnectionManager.Instance.GlobalOperation;

            if (con == null)
                return null;
            
            try
            {
                // Locking the shared connection serializes all three query methods; the lock is
                // held until the adapter has filled the DataSet.
                lock (con)
                {
                    using (IDbCommand comm = con.CreateCommand())
                    {
                        comm.CommandType = CommandType.Text;
                        comm.CommandText = query.SqlQuery;

                        // Filter items become parameters in list order; ODBC binds ? placeholders
                        // by position, so the Filter order must match the placeholders in SqlQuery
                        // and the names do not select the placeholder.
                        if (query.Filter != null && query.Filter.Count > 0)
                        {
                            foreach (QueryFilter col in query.Filter)
                            {
                                IDbDataParameter parameter = comm.CreateParameter();
                                parameter.ParameterName = col.Name;
                                parameter.Value = col.Value;
                                parameter.DbType = col.DataType;
                                comm.Parameters.Add(parameter);
                            }
                        }
                        // The cast holds because Connect creates an OdbcConnection; a command from
                        // any other connection type would throw here and be logged by the general
                        // catch.
                        using (OdbcDataAdapter adapter = new OdbcDataAdapter((OdbcCommand)comm))
                        {
                            adapter.Fill(dataset);
                        }
                    }
                }
            }
            catch (DbException dbEx)
            {
                Status.Error(StatusArea.QUERY, dbEx.Message, 0, "", null);
            }
            catch (Exception queEx)
            {
                Status.Error(StatusArea.QUERY, queEx.Message, 0, "", null);
            }
            return dataset;
        }

		/// <summary>
		/// Same as RunSelectQuery, but passes each row to the mapper instead of filling a DataSet.
		/// </summary>
		public bool SelectQueryToReader(Query query, IEntityMapper mapper)
		{
			// Returns false for no connection or any exception and true once every row has been
			// read; rows mapped before a failure stay mapped, so the mapper can hold partial
			// results when false is returned.
			IDbConnection con = ConnectionManager.Instance.GlobalOperation;
			if (con == null)
				return false;
			try
			{
				lock (con)
				{
					using (IDbCommand comm = con.CreateCommand())
					{
						comm.CommandType = CommandType.Text;
						comm.CommandText = query.SqlQuery;
						
						if (query.Filter != null && query.Filter.Count > 0)
						{
							foreach (QueryFilter col in query.Filter)
							{
								IDbDataParameter parameter = comm.CreateParameter();
								parameter.ParameterName = col.Name;
								parameter.Value = col.Value;
								parameter.DbType = col.DataType;
								comm.Parameters.Add(parameter);
							}
						}

						using (IDataReader reader = comm.ExecuteReader())
						{
							// mapper.Map runs while the connection lock is held, so queries from
							// other threads wait until all rows are mapped; each call sees the
							// reader positioned on the current row.
							while (reader.Read())
							{
								mapper.Map(reader);
							}
						}
					}
				}
			}
			catch (DbException dbEx)
			{
				Status.Error(StatusArea.QUERY, dbEx.Message, 0, "", null);
				return false;
			}
			catch (Exception queEx)
			{
				Status.Error(StatusArea.QUERY, queEx.Message, 0, "", null);
				return false;
			}
			return true;
		}


        /// <summary>
        /// Returns the first column of the first row; null can mean no connection, a logged error,
        /// no rows or a database NULL, since DBNull is turned into null below.
        /// </summary>
        public object RunScalerQuery(Query query)
        {
            object returnValue = null;
            IDbConnection con = ConnectionManager.Instance.GlobalOperation;

            if (con == null)
                return null;
            try
            {
                lock (con)
                {
                    using (IDbCommand comm = con.CreateCommand())
                    {
                        comm.CommandType = CommandType.Text;
                        comm.CommandText = query.SqlQuery;

                        if (query.Filter != null && query.Filter.Count > 0)
                        {
                            foreach (QueryFilter col in query.Filter)
                            {
                                IDbDataParameter parameter = comm.CreateParameter();
                                parameter.ParameterName = col.Name;
                                parameter.Value = col.Value;
                                parameter.DbType = col.DataType;
                                comm.Parameters.Add(parameter);
                            }
                        }
                        returnValue = comm.ExecuteScalar();
                    }
                }
                if (returnValue == DBNull.Value)
                    returnValue = null;
            }
            catch (DbException dbEx)
            {
                Status.Error(StatusArea.QUERY, dbEx.Message, 0, "", null);
            }
            catch (Exception queEx)
            {
                Status.Error(StatusArea.QUERY, queEx.Message, 0, "", null);
            }
            return returnValue;
        }
        #endregion /* Query */

        #region DB connections
        /// <summary>
        /// Gets host and port for saiFile from the connection-manager service, then opens the ODBC
        /// connection with them against the database named simply; an exception from either step is
        /// swallowed and gives false.
        /// </summary>
        private bool OpenConnection(string saiFile, string username, string password)
        {
            string port = string.Empty;
            string host = string.Empty;
            try
            {
                if (ConnectionManager.GetConnection(saiFile, ref port, ref host) ==
                                ConnectionManagerError.NoError)
                {
                    if (ConnectionManager.Instance.Connect(saiFile,
                        host, "simply", username, password, port))
                    {
                        return true;
                    }
                }
            }
            catch { }
            return false;
        }

        /// <summary>
        /// Runs OpenConnection on a thread-pool task but blocks on Wait, so the calling thread
        /// stops until it finishes while the wait cursor is shown. The new DatabaseUtil inside the
        /// task changes the same ConnectionManager connection as any other instance. A null or
        /// empty path returns false before the cursor is changed.
        /// </summary>
        public bool OpenConnectionAync(string path, string userName, string psw)
        {
            if (string.IsNullOrEmpty(path))
                return false;
            Cursor.Current = Cursors.WaitCursor;
            Task<bool> connectionOpening = Task.Run(() =>
            {
                DatabaseUtil databaseUtil = new DatabaseUtil();
                return databaseUtil.OpenConnection(path, userName, psw);
            });
            connectionOpening.Wait();
            Cursor.Current = Cursors.Arrow;
            return connectionOpening.Result;
        }

        /// <summary>
        /// Acts only when the connection is open; otherwise a connection object that exists but is
        /// not open, and the stored filename, are left as they are.
        /// </summary>
        public void Disconnect()
        {
            if (ConnectionManager.Instance.IsConnectionOpen)
            { ConnectionManager.Instance.Disconnect(); }
        }
        #endregion /* DB connections */

    }
}
