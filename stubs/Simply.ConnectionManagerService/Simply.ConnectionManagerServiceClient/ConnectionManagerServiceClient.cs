// Stand-in for Simply.ConnectionManagerServiceClient.ConnectionManagerServiceClient, the client of the
// source product's connection-manager service, which starts a company's database server and hands back
// the host and port to reach it. Here the database servers are started by stubs/db/start-db.sh, which
// writes the service's settings: the host (this machine, 127.0.0.1) and the port serving each company,
// in $SIMPLY_DB_DIR/connection-manager.conf (default /tmp/simply-db).
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using Simply.ConnectionManagerService;

namespace Simply.ConnectionManagerServiceClient
{
    /// <summary>
    /// Client of the connection-manager service. Each call is made between RegisterChannels and
    /// UnregisterChannels.
    /// </summary>
    public class ConnectionManagerServiceClient
    {
        /// <summary>
        /// The service's settings: "host=...", one "&lt;company file name&gt;=&lt;port&gt;" line per company served and
        /// one "socket.&lt;port&gt;=&lt;path&gt;" line per server. Null while no channel is registered.
        /// </summary>
        private Dictionary<string, string> _settings;

        private string _host;

        /// <summary>
        /// Opens the channel to the service: reads its settings.
        /// </summary>
        public void RegisterChannels()
        {
            string dir = Environment.GetEnvironmentVariable("SIMPLY_DB_DIR");
            string file = Path.Combine(string.IsNullOrEmpty(dir) ? "/tmp/simply-db" : dir, "connection-manager.conf");
            if (!File.Exists(file))
                return;

            _settings = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            foreach (string line in File.ReadAllLines(file))
            {
                int pos = line.IndexOf('=');
                if (pos > 0)
                    _settings[line.Substring(0, pos).Trim()] = line.Substring(pos + 1).Trim();
            }
        }

        public void UnregisterChannels()
        {
            _settings = null;
        }

        /// <summary>
        /// Connects to the service that serves the company at dbPath and gives back its host.
        /// </summary>
        public ConnectionManagerError StartClient(string dbPath, ref string host)
        {
            if (_settings == null || !_settings.TryGetValue("host", out _host))
                return ConnectionManagerError.ServiceNotRunning;

            host = _host;
            return ConnectionManagerError.NoError;
        }

        /// <summary>
        /// Gives back the port of the database server serving the company at dbPath (its .SAJ folder).
        /// The client reaches the server through the socket named after the port, "SimplyMySql&lt;port&gt;",
        /// which is looked for in the current folder: it is linked there to the server's socket.
        /// </summary>
        public ConnectionManagerError GetConnection(string dbPath, ref string port, string mysqlVersion)
        {
            string companyPort = GetPort(dbPath);
            if (companyPort == null)
                return ConnectionManagerError.DatabaseNotFound;
            if (!IsListening(companyPort))
                return ConnectionManagerError.DatabaseServerNotRunning;

            string socket;
            if (_settings.TryGetValue("socket." + companyPort, out socket))
            {
                string link = Path.Combine(Environment.CurrentDirectory, "SimplyMySql" + companyPort);
                unlink(link);
                symlink(socket, link);
            }

            port = companyPort;
            return ConnectionManagerError.NoError;
        }

        /// <summary>
        /// The database servers belong to the script that started them, so closing only checks that the
        /// port is one the service serves.
        /// </summary>
        public ConnectionManagerError CloseDbServer(string port, bool checkConnections)
        {
            return _settings != null && _settings.ContainsValue(port) ? ConnectionManagerError.NoError : ConnectionManagerError.DatabaseNotFound;
        }

        public ConnectionManagerError CloseDbServerByPath(string dbPath, bool checkConnections)
        {
            return GetPort(dbPath) != null ? ConnectionManagerError.NoError : ConnectionManagerError.DatabaseNotFound;
        }

        public ConnectionManagerError SignalToCloseDbServer(string port)
        {
            return CloseDbServer(port, false);
        }

        /// <summary>
        /// The database files belong to the server's own folder, so there are no permissions to set.
        /// </summary>
        public ConnectionManagerError SetMySQLDBPermissions(string dbFileExt)
        {
            return _settings != null ? ConnectionManagerError.NoError : ConnectionManagerError.ServiceNotRunning;
        }

        public ConnectionManagerError IsServerRunning(string dbPath, ref bool isServerRunning)
        {
            string companyPort = GetPort(dbPath);
            if (companyPort == null)
                return ConnectionManagerError.DatabaseNotFound;

            isServerRunning = IsListening(companyPort);
            return ConnectionManagerError.NoError;
        }

        public ConnectionManagerError Ping()
        {
            return _settings != null ? ConnectionManagerError.NoError : ConnectionManagerError.ServiceNotRunning;
        }

        /// <summary>
        /// The port serving the company whose data folder is dbPath ("...\Sample Company.SAJ" is served
        /// under "Sample Company"); null when the service serves no such company.
        /// </summary>
        private string GetPort(string dbPath)
        {
            if (_settings == null || string.IsNullOrEmpty(dbPath))
                return null;

            string name = Path.GetFileNameWithoutExtension(dbPath.Substring(dbPath.LastIndexOfAny(new[] { '/', '\\' }) + 1));
            string port;
            return _settings.TryGetValue(name, out port) ? port : null;
        }

        private bool IsListening(string port)
        {
            try
            {
                using (TcpClient client = new TcpClient())
                {
                    IAsyncResult result = client.BeginConnect(_host, int.Parse(port), null, null);
                    return result.AsyncWaitHandle.WaitOne(2000) && client.Connected;
                }
            }
            catch (Exception)
            {
                return false;
            }
        }

        [DllImport("libc", SetLastError = true)]
        private static extern int symlink(string target, string linkPath);

        [DllImport("libc", SetLastError = true)]
        private static extern int unlink(string path);
    }
}
