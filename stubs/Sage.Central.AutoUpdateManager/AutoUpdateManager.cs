// Stand-in for the closed library Sage.Central.AutoUpdateManager (runs an update check or
// install for a product). Only the members 002 AutoUpdateHandler calls are here. RunAutoUpdate
// asks the update service through the Sage.Ssdp.Security.Client stand-in.
using System;
using Sage.Ssdp.Security.Client;

namespace Sage.Central.AutoUpdateManager
{
    public enum ExitCode
    {
        Success,
        NoUpdateAvailable,
        UpdateAvailable,
        Error
    }

    public enum Command
    {
        CheckForUpdates,
        InstallUpdates
    }

    public interface IEntity
    {
        Command Command { get; set; }
        string ProductId { get; set; }
        string Version { get; set; }
        string Culture { get; set; }
        string SerialNumber { get; set; }
    }

    public class Entity : IEntity
    {
        public Command Command { get; set; }
        public string ProductId { get; set; }
        public string Version { get; set; }
        public string Culture { get; set; }
        public string SerialNumber { get; set; }
    }

    public class AutoUpdateManagerSettings
    {
        public static readonly AutoUpdateManagerSettings Instance = new AutoUpdateManagerSettings();

        public string UpdateServiceUri { get; set; }
        public int ConnectTimeout { get; set; } = 2000;
        public int CheckTimeout { get; set; } = 3000;
    }

    public class AutoUpdateManager
    {
        public static readonly AutoUpdateManager Instance = new AutoUpdateManager();

        /// <summary>
        /// Checks the service for the entity's product. No installer is run here: an install
        /// command reports UpdateAvailable when the service lists an update.
        /// </summary>
        public ExitCode RunAutoUpdate(IEntity entity)
        {
            var settings = AutoUpdateManagerSettings.Instance;
            if (string.IsNullOrEmpty(settings.UpdateServiceUri))
                return ExitCode.Error;
            var client = new AutoUpdateClient
            {
                UpdateServiceUri = settings.UpdateServiceUri,
                ConnectTimeout = settings.ConnectTimeout,
                CheckTimeout = settings.CheckTimeout,
                DownloadActivityTimeout = settings.CheckTimeout
            };
            var install = new AppInstall { ProductId = entity.ProductId, VersionId = entity.Version, Locale = entity.Culture, SerialNumber = entity.SerialNumber };
            install.addAttribute("Command", entity.Command.ToString());
            try
            {
                return client.CheckForUpdatesEx(install).Updates.Length > 0 ? ExitCode.UpdateAvailable : ExitCode.NoUpdateAvailable;
            }
            catch (Exception)
            {
                return ExitCode.Error;
            }
        }
    }
}
