/*
 * Opens and tracks the program's single ODBC connection to a company's MySQL database, and wraps
 * the connection-manager service calls that start, query and stop that database's server. A
 * company file path ending in .SAI or .CSI is first turned into its .SAJ folder path by
 * GetDBFolderName, GetMySQLVersion reads a version marker file inside that folder, and
 * GetODBCDriver picks the ODBC driver name from that version. Callers normally get a host and port
 * from GetConnection and then pass them to Instance.Connect, which stores the opened connection in
 * shared state that GlobalOperation exposes. Each static service method creates its own service
 * client, registers channels, calls StartClient before its one operation and unregisters the
 * channels in a finally block.
 */
using System;
using System.IO;
using System.Data;
using System.Data.Odbc;
using Sage.UK.ZALVADOR.S50.Migration.Common;
using Simply.ConnectionManagerService;
using Simply.ConnectionManagerServiceClient;

namespace Sage.CA.ZALVADOR.S50.Migration.S50
{
    /// <summary>
    /// Holds the connection state for the whole process through the static Instance; the
    /// constructor is protected, so other code reaches it only through Instance or a subclass.
    /// </summary>
    public class ConnectionManager
    {
        #region Members

        // MySQL version used with 2009, 2011, 2012 and earlier version
        public const string MYSQLBINARYVER_PRE_2014_0 = "5.0.38";
        // MySQL version used with 2014, LW2014.1 and LW2014.2
        public const string MYSQLBINARYVER_2014 = "5.6.10";
        // MySQL version used with 2016 and LW2016
        public const string MYSQLBINARYVER_2016 = "5.6.10.1";
        // MySQL version used with LW2017 and LW2018
        public const string MYSQLBINARYVER = "5.7.18";

        /// <summary>
        /// These names go into the DRIVER= part of the connection string built by Connect;
        /// GetODBCDriver chooses between them.
        /// </summary>
        public const string MYSQLODBCVER_PRE_2014_0 = "MySQL ODBC 3.51 Driver";
        public const string MYSQLODBCVER_WIN = "MySQL ODBC 5.2a Driver";

        #endregion /* Members */

        #region Members - Data/State

        /// <summary>
        /// Created on the first read of Instance and dropped by ClearSingleton; the next read after
        /// clearing builds a fresh instance with no connection and an empty filename.
        /// </summary>
        private static ConnectionManager s_instance = null;

        public readonly string DEFAULT_KEY = "Default";

        /// <summary>
        /// The one shared connection: replaced by Connect, disposed and nulled by Disconnect, and
        /// used by every DatabaseUtil query, which locks on this object.
        /// </summary>
        private IDbConnection m_operation = null;    

        /// <summary>
        /// Path given to the last Connect whose Open succeeded; empty before that and after
        /// Disconnect.
        /// </summary>
        string m_filename;

        bool m_shared;
        #endregion /* Members - Data/State */

        #region Constructors

        /// <summary>
        /// Singleton Class - there can be only one ConnectionManager.
        /// </summary>

        protected ConnectionManager()
        {
            m_shared = false;
            m_filename = string.Empty;
        }
        #endregion

        #region Members - Method(s)

        public static ConnectionManager Instance
        {
            get
            {
                if (s_instance == null)
                {
                    s_instance = new ConnectionManager();
                }
                return s_instance;
            }
        }

        public IDbConnection GlobalOperation
        {
            get { return m_operation; }
        }

        // Are we in Shared Mode.
        // If In Shared Mode, Account Selector allows us to continue
        public bool IsInSharedMode
        {
            get { return m_shared; }
            set { m_shared = value; }
        }

        /// <summary>
        /// True only when a connection object exists and reports Open; after a failed Connect the
        /// unopened connection object is kept, so GlobalOperation is not null but this is false.
        /// </summary>
        public bool IsConnectionOpen {
            get { return (GlobalOperation != null && GlobalOperation.State == ConnectionState.Open); } 
        }

        public string ConnectedFilename
        {
            get { return m_filename; }
        }
        #endregion

        #region Connection Members/Method(s)

        /// <summary>
        /// Builds an ODBC connection string from the driver chosen for the file's database version
        /// and opens it. The database name in the string is simply, and the port is used both as
        /// Port and inside the socket name, so port 3306 gives Socket=SimplyMySql3306. The new
        /// connection replaces m_operation before Open is tried; true is returned only when Open
        /// succeeds, and any exception is logged through Status.Debug and gives false.
        /// </summary>
        public virtual bool Connect(string filename, string server, string database, string username, string password, string port)
        {
            string odbcDriverVer;
            // The chain maps filename to its .SAJ folder, reads that folder's version marker, then
            // picks the driver; a missing, unknown or unreadable marker all end with the 3.51
            // driver name.
            odbcDriverVer = GetODBCDriver(GetMySQLVersion(GetDBFolderName(filename)));
            string connstr = string.Format("DRIVER={0};SERVER={1};DATABASE=simply;UID={2};PWD={3};Port={4};Socket=SimplyMySql{4};OPTION=3", new object[] { odbcDriverVer, server, username, password, port });
            m_operation = new OdbcConnection(connstr);

            try
            {
                m_operation.Open();

                // Set only after Open succeeds; a later failed Connect leaves the previous
                // filename in place.
                m_filename = filename;
                return true;
            }
            catch (Exception e)
            {
                Status.Debug(StatusArea.CONNECTION_MANAGER, e.Message);
            }

            return false;
        }

        /// <summary>
        /// Clears the filename first, then disposes and drops the connection; an exception from
        /// Dispose is logged and swallowed, and in that case m_operation is not reset to null.
        /// </summary>
        public void Disconnect()
        {
            try
            {
                m_filename = string.Empty;
                if (m_operation != null)
                {
                    m_operation.Dispose();
                    m_operation = null;
                }
            }
            catch (Exception e)
            {
                Status.Debug("Connection Manager", e);
            }
        }
        #endregion

        #region Service Connection

        /// <summary>
        /// Clear instance data to ensure re-availability of connection manager.
        /// </summary>

        public static void ClearSingleton()
        {
            // Only the reference is dropped; an open connection on the old instance is not
            // disposed by this call.
            s_instance = null;
        }

        /// <summary>
        /// Asks the connection-manager service for the host and port of the database server for
        /// dbPath's .SAJ folder. StartClient fills dbHost, and only when it returns NoError is the
        /// service's GetConnection called with the folder and the version read from its marker,
        /// filling dbPort. When either call returns an error, both ref values are set to empty;
        /// exceptions from the client are not caught here and reach the caller after the channels
        /// are unregistered.
        /// </summary>
        public static ConnectionManagerError GetConnection(string dbPath, ref String dbPort, ref String dbHost)
        {
            ConnectionManagerError ret = ConnectionManagerError.NoError;

            Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient serviceClient = new Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient();

            string localDbPath = GetDBFolderName(dbPath);
            serviceClient.RegisterChannels();

            try
            {
                ret = serviceClient.StartClient(localDbPath, ref dbHost);
                if (ret == ConnectionManagerError.NoError)
                {
                    ret = serviceClient.GetConnection(localDbPath, ref dbPort, GetMySQLVersion(localDbPath));
                }
            }

            finally
            {
                // Runs whether StartClient or GetConnection returns or throws, so the channels
                // registered above are released on every path.
                serviceClient.UnregisterChannels();
            }

            if (ret != ConnectionManagerError.NoError)
            {
                dbPort = String.Empty;
                dbHost = String.Empty;
            }

            return ret;
        }

        /// <summary>
        /// Starts the service client for the file's folder and, only if that succeeds, asks it to
        /// close the server on dbPort, passing CheckConnections through unchanged. Returns the
        /// first error met, StartClient's or CloseDbServer's; dbHost keeps whatever StartClient
        /// wrote even on failure.
        /// </summary>
        public static ConnectionManagerError CloseConnection(string dbPath, string dbPort, ref string dbHost, bool CheckConnections)
        {
            ConnectionManagerError ret = ConnectionManagerError.NoError;

            Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient serviceClient = new Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient();

            string localDbPath = GetDBFolderName(dbPath);

            serviceClient.RegisterChannels();

            try
            {
                ret = serviceClient.StartClient(localDbPath, ref dbHost);
                if (ret == ConnectionManagerError.NoError)
                {
                    ret = serviceClient.CloseDbServer(dbPort, CheckConnections);
                }
            }

            finally
            {
                serviceClient.UnregisterChannels();
            }

            return ret;
        }

        /// <summary>
        /// Same sequence as CloseConnection, but the server is named by the .SAJ folder path
        /// instead of a port, so no port is needed.
        /// </summary>
        public static ConnectionManagerError CloseConnectionByPath(string dbPath, ref string dbHost, bool CheckConnections)
        {
            ConnectionManagerError ret = ConnectionManagerError.NoError;

            Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient serviceClient = new Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient();

            string localDbPath = GetDBFolderName(dbPath);

            serviceClient.RegisterChannels();

            try
            {
                ret = serviceClient.StartClient(localDbPath, ref dbHost);
                if (ret == ConnectionManagerError.NoError)
                {
                    ret = serviceClient.CloseDbServerByPath(localDbPath, CheckConnections);
                }
            }

            finally
            {
                serviceClient.UnregisterChannels();
            }

            return ret;
        }

        /// <summary>
        /// After StartClient succeeds, forwards dbFileExt to the service's SetMySQLDBPermissions;
        /// the folder path is used only to start the client.
        /// </summary>
        public static ConnectionManagerError SetMySQLDBPermissions(string dbPath, ref string dbHost, string dbFileExt)
        {
            ConnectionManagerError ret = ConnectionManagerError.NoError;

            Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient serviceClient = new Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient();

            string localDbPath = GetDBFolderName(dbPath);
            
            serviceClient.RegisterChannels();

            try {
                ret = serviceClient.StartClient(localDbPath, ref dbHost);
                if (ret == ConnectionManagerError.NoError) {
                    ret = serviceClient.SetMySQLDBPermissions(dbFileExt);
                }
            }
            finally {
                serviceClient.UnregisterChannels();
            }

            return ret;
        }

        /// <summary>
        /// Like CloseConnection but calls SignalToCloseDbServer for dbPort and takes no
        /// CheckConnections flag.
        /// </summary>
        public static ConnectionManagerError SignalToCloseConnection(string dbPath, string dbPort, ref string dbHost)
        {
            ConnectionManagerError ret = ConnectionManagerError.NoError;

            Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient serviceClient = new Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient();

            string localDbPath = GetDBFolderName(dbPath);

            serviceClient.RegisterChannels();

            try
            {
                ret = serviceClient.StartClient(localDbPath, ref dbHost);
                if (ret == ConnectionManagerError.NoError)
                {
                    ret = serviceClient.SignalToCloseDbServer(dbPort);
                }
            }
            finally
            {
                serviceClient.UnregisterChannels();
            }

            return ret;
        }

        /// <summary>
        /// Reports through the IsServerRunning ref argument, which the service call fills only
        /// after StartClient succeeds; on a StartClient error it keeps the value the caller passed
        /// in.
        /// </summary>
        public static ConnectionManagerError IsServerRunning(string dbPath, ref string dbHost, ref Boolean IsServerRunning)
        {
            ConnectionManagerError ret = ConnectionManagerError.NoError;

            Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient serviceClient = new Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient();

            string localDbPath = GetDBFolderName(dbPath);

            serviceClient.RegisterChannels();

            try
            {
                ret = serviceClient.StartClient(localDbPath, ref dbHost);
                if (ret == ConnectionManagerError.NoError)
                {
                    ret = serviceClient.IsServerRunning(localDbPath, ref IsServerRunning);
                }
            }
            finally
            {
                serviceClient.UnregisterChannels();
            }

            return ret;
        }

        /// <summary>
        /// Returns StartClient's error, or otherwise the result of Ping, so NoError means both the
        /// client start and the ping succeeded.
        /// </summary>
        public static ConnectionManagerError PingConnection(string dbPath, ref string dbHost)
        {
            ConnectionManagerError ret = ConnectionManagerError.NoError;

            Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient serviceClient = new Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient();

            string localDbPath = GetDBFolderName(dbPath);

            serviceClient.RegisterChannels();

            try
            {
                ret = serviceClient.StartClient(localDbPath, ref dbHost);
                if (ret == ConnectionManagerError.NoError)
                {
                    ret = serviceClient.Ping();
                }
            }
            finally
            {
                serviceClient.UnregisterChannels();
            }

            return ret;
        }

        /// <summary>
        /// Maps a company file path to its .SAJ folder path by replacing a trailing .SAI or .CSI,
        /// matched case-insensitively, so Co.sai becomes Co.SAJ and CO.CSI becomes CO.SAJ. The .CSI
        /// search runs only when .SAI appears nowhere in the path, and any other path, including
        /// one already ending in .SAJ, is returned unchanged. A null path throws at Clone.
        /// </summary>
        public static string GetDBFolderName(string dbPath)
        {
            string localDbPath = dbPath.Clone() as string;
            int position = localDbPath.ToUpper().LastIndexOf(".SAI");
            if (position == -1)
            {
                position = localDbPath.ToUpper().LastIndexOf(".CSI");
            }
            // position > 0 rejects an extension at the very start, and Length - 4 == position
            // holds only when the four-character extension ends the path, so dir.sai\x is left as
            // it is.
            if (position>0 && localDbPath.Length - 4 == position)
            {
                localDbPath = localDbPath.Remove(position) + ".SAJ";
            }
            return localDbPath;

        }

        private static string GetMySQLVersion(string dbPath)
        {
            string dbVersion = string.Empty;
            String verfile = dbPath + "\\simply\\dbver";

            try
            {
                if (File.Exists(verfile))
                {

                    byte[] bytes = File.ReadAllBytes(verfile);

                    if (bytes != null)
                    {
                        if (bytes.GetLength(0) == 3 || bytes.GetLength(0) == 4)
                        {
                            if (bytes[0] == 5 && bytes[1] == 6 && bytes[2] == 10)
                            {
                                if (bytes.GetLength(0) == 4 && bytes[3] == 1)
                                {
                                    dbVersion = MYSQLBINARYVER_2016;
                                }
                                else
                                {
                                    dbVersion = MYSQLBINARYVER_2014;
                                }
                            }
                            else if (bytes[0] == 5 && bytes[1] == 7 && bytes[2] == 18)
                            {
                                dbVersion = MYSQLBINARYVER;
                            }
                        }
                    }
                }
                else
                {
                    dbVersion = MYSQLBINARYVER_PRE_2014_0;
                }
            }
            catch (Exception)
            {
            }

            return dbVersion;
        }

        private static string GetODBCDriver(string dbVersion)
        {
            if (IsMySQL_5_6_10(dbVersion) || IsMySQL_5_7_18(dbVersion)) {
                return MYSQLODBCVER_WIN;
            }

            return MYSQLODBCVER_PRE_2014_0;
        }


        /// <summary>
        /// Exact string match against either 5.6.10 constant; a null or empty version matches
        /// neither.
        /// </summary>
        private static bool IsMySQL_5_6_10(string dbVersion)
        {
            return ((string.Compare(dbVersion, MYSQLBINARYVER_2016) == 0) || (string.Compare(dbVersion, MYSQLBINARYVER_2014) == 0));
        }

        private static bool IsMySQL_5_7_18(string dbVersion)
        {
            return (string.Compare(dbVersion, MYSQLBINARYVER) == 0);
        }
        #endregion
    }
}
