// Stand-in for the closed library Sage.Ssdp.Security.Client (the update-service client that
// 002 AutoUpdateHandler uses). Only the members AutoUpdateHandler calls are here. A check posts
// the install data as a form to UpdateServiceUri and reads back
// <Response><Feed Key="" Value=""/><Update Id=""/></Response>.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;

namespace Sage.Ssdp.Security.Client
{
    /// <summary>One key/value pair handed back by a feed check.</summary>
    public class Feed
    {
        public string Key { get; set; }
        public string Value { get; set; }
    }

    /// <summary>One update listed by the service.</summary>
    public class Update
    {
    }

    public interface ICheckForUpdateResponse
    {
        Feed[] Feeds { get; }
        Update[] Updates { get; }
    }

    public class CheckForUpdateResponse : ICheckForUpdateResponse
    {
        public Feed[] Feeds { get; set; }
        public Update[] Updates { get; set; }
    }

    /// <summary>What the product says about its installation when it checks for updates.</summary>
    public class AppInstall
    {
        private readonly Dictionary<string, string> _attributes = new Dictionary<string, string>();

        public string OS { get; set; }
        public string ProductId { get; set; }
        public string SerialNumber { get; set; }
        public string VersionId { get; set; }
        public string Locale { get; set; }

        internal IDictionary<string, string> Attributes
        {
            get { return _attributes; }
        }

        public void addAttribute(string key, string value)
        {
            _attributes[key] = value;
        }
    }

    public class AutoUpdateClient
    {
        public bool UseProxy { get; set; }
        public bool UseDefaultProxy { get; set; }
        public bool UseDefaultProxyCredentials { get; set; }
        public string UpdateServiceUri { get; set; }
        public int ConnectTimeout { get; set; }
        public int CheckTimeout { get; set; }
        public int DownloadActivityTimeout { get; set; }

        public ICheckForUpdateResponse CheckForUpdatesEx(AppInstall appInstall)
        {
            return Post(appInstall, null);
        }

        public ICheckForUpdateResponse CheckForUpdatesExWithFeeds(AppInstall appInstall, DateTime feedsSince)
        {
            return Post(appInstall, feedsSince);
        }

        private ICheckForUpdateResponse Post(AppInstall appInstall, DateTime? feedsSince)
        {
            var fields = new Dictionary<string, string>
            {
                { "OS", appInstall.OS }, { "ProductId", appInstall.ProductId }, { "SerialNumber", appInstall.SerialNumber },
                { "VersionId", appInstall.VersionId }, { "Locale", appInstall.Locale }
            };
            foreach (var attribute in appInstall.Attributes)
                fields["attr." + attribute.Key] = attribute.Value;
            if (feedsSince.HasValue)
                fields["FeedsSince"] = feedsSince.Value.ToString("yyyy-MM-dd");
            byte[] body = Encoding.UTF8.GetBytes(string.Join("&", fields.Select(f => Uri.EscapeDataString(f.Key) + "=" + Uri.EscapeDataString(f.Value ?? ""))));

            var request = (HttpWebRequest)WebRequest.Create(UpdateServiceUri);
            request.Method = "POST";
            request.ContentType = "application/x-www-form-urlencoded";
            request.Timeout = ConnectTimeout + CheckTimeout;
            request.ReadWriteTimeout = DownloadActivityTimeout;
            if (!UseProxy)
                request.Proxy = null;
            else if (UseDefaultProxy && UseDefaultProxyCredentials && request.Proxy != null)
                request.Proxy.Credentials = CredentialCache.DefaultCredentials;
            using (Stream stream = request.GetRequestStream())
                stream.Write(body, 0, body.Length);

            using (var response = request.GetResponse())
            using (var reader = new StreamReader(response.GetResponseStream()))
            {
                XElement root = XElement.Parse(reader.ReadToEnd());
                return new CheckForUpdateResponse
                {
                    Feeds = root.Elements("Feed").Select(f => new Feed { Key = (string)f.Attribute("Key"), Value = (string)f.Attribute("Value") }).ToArray(),
                    Updates = root.Elements("Update").Select(u => new Update()).ToArray()
                };
            }
        }
    }
}
