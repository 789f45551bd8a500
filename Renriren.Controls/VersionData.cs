using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace Renriren.Controls
{
    /// <summary>
    /// Represents version data. Contains information regarding the latest software available.
    /// </summary>
    public class VersionData
    {
        /// <summary>
        /// The URL containing the latest version information
        /// </summary>
        private string URL { get; set; } = "https://versions.example:444/dev/ver.xml";

        /// <summary>
        /// Contains information for each indevidual downloadable application.
        /// </summary>
        private List<ApplicationData> Applications { get; set; } = new List<ApplicationData>();

        /// <summary>
        /// The class constructor- connects to the provided URL to receive version information.
        /// </summary>
        public VersionData()
        {
            try
            {
                var xdoc = XDocument.Load(URL);

                foreach (var item in xdoc.Root.Elements("Application"))
                {
                    Applications.Add(new ApplicationData(item));
                }
            }
            catch (Exception)
            {
                Success = false;
            }
        }

        /// <summary>
        /// Returns the latest version available
        /// </summary>
        /// <param name="appName">The application to search</param>
        /// <returns>THe latest version</returns>
        public string GetLatestVersion(string appName)
        {
            return Applications.Where((x) => x.Name == appName).FirstOrDefault()?.CurrentVersion ?? "0";
        }

        /// <summary>
        /// Returns the download address for the requested application
        /// </summary>
        /// <param name="appName">The application to search</param>
        /// <returns>The link to download the application</returns>
        public string GetDownloadLink(string appName)
        {
            return Applications.Where((x) => x.Name == appName).FirstOrDefault()?.Link ?? "0";
        }

        /// <summary>
        /// True if the version data was sucessful, false otherwise
        /// </summary>
        public bool Success { get; set; } = true;

        /// <summary>
        /// Contains information representing an individual executable program.
        /// </summary>
        private class ApplicationData
        {
            /// <summary>
            /// Required constructor- populates information from an xml provided file.
            /// </summary>
            /// <param name="item">The xml file to search</param>
            public ApplicationData(XElement item)
            {
                Name = item.Attribute("Name")?.Value ?? "";
                CurrentVersion = item.Attribute("CurrentVersion")?.Value ?? "1.2.0";
                Link = item.Attribute("Link")?.Value ?? "";
            }

            public string Name { get; set; }

            public string CurrentVersion { get; set; }

            public string Link { get; set; }
        }
    }

}
