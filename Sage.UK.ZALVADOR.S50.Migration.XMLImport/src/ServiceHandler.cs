namespace Sage.UK.ZALVADOR.S50.Migration.XMLImport
{
    using System;
    using System.Globalization;
    using System.ServiceProcess;
    using Common;

    /// <summary>
    /// This is the main migration service handler
    /// </summary>
    internal class ServiceHandler
    {
        /// <summary>
        /// Start the specified service and wait for it to actually start
        /// </summary>
        /// <param name="serviceName">Name of the service to start</param>
        /// <param name="timeoutMilliseconds">Maximum amount of time to acceptably wait for the service to start, before throwing a 'timeout'</param>
        public void StartService(string serviceName, int timeoutMilliseconds)
        {
            // The controller is never disposed; it only holds a handle for the start and wait
            // calls.
            var service = new ServiceController(serviceName);

            try
            {
                var timeout = TimeSpan.FromMilliseconds(timeoutMilliseconds);
                // Start throws if the service is already running or cannot be found; that is
                // caught below and reported as message 9300.
                service.Start();
                // Throws a timeout exception if the service has not reached Running within the
                // given time; that is also reported as 9300 rather than passed on.
                service.WaitForStatus(ServiceControllerStatus.Running, timeout);
            }
            catch (Exception ex)
            {
                // If we are here, it probably means the service has failed to start
                Status.Error(StatusArea.Product, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(9300), this, serviceName), ex, 9300);
            }
        }

        /// <summary>
        /// Stop the specified service and wait until it has stopped
        /// </summary>
        /// <param name="serviceName">Name of the service to stop</param>
        /// <param name="timeoutMilliseconds">Maximum amount of time to acceptably wait for the service to stop, before throwing a 'timeout'</param>
        public void StopService(string serviceName, int timeoutMilliseconds)
        {
            // As with StartService, failures are reported through Status and never thrown to the
            // caller.
            var service = new ServiceController(serviceName);

            try
            {
                var timeout = TimeSpan.FromMilliseconds(timeoutMilliseconds);
                service.Stop();
                // Waits only as long as the given timeout; a service still stopping after that is
                // reported as error 9301.
                service.WaitForStatus(ServiceControllerStatus.Stopped, timeout);
            }
            catch (Exception ex)
            {
                // If we are here, it probably means the service has failed to stop
                Status.Error(StatusArea.Product, string.Format(CultureInfo.InvariantCulture, Status.GetMessageString(9301), this, serviceName), ex, 9301);
            }
        }
    }
}
