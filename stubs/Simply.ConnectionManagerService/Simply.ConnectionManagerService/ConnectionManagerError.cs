// Stand-in for Simply.ConnectionManagerService.ConnectionManagerError of the source product's
// connection-manager service: the result of every call the service client makes.
namespace Simply.ConnectionManagerService
{
    /// <summary>
    /// Result of a connection-manager call.
    /// </summary>
    public enum ConnectionManagerError
    {
        /// <summary>The call succeeded.</summary>
        NoError = 0,

        /// <summary>The service is not running: its settings (written by the script that starts the database servers) are missing.</summary>
        ServiceNotRunning,

        /// <summary>The service serves no database for the company path asked about.</summary>
        DatabaseNotFound,

        /// <summary>The database server of the company does not answer.</summary>
        DatabaseServerNotRunning
    }
}
