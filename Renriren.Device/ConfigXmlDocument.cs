/*
 * Sets the XmlDocument base class up for one file: the constructors split a path into its
 * directory and its file name without extension, and store the device type as Root and a
 * permissions flag.
 */
using System.IO;

namespace Renriren.Device
{
    public class ConfigXmlDocument : XmlDocument
    {
        /// <summary>
        /// Defaults to ppxml; the extension of the file passed in is not kept.
        /// </summary>
        protected override string Extension { get; set; } = "ppxml";

        protected override string Directory
        {
            get;
            set;
        }

        protected override string FileName
        {
            get;
            set;
        }

        protected override bool Permissions
        {
            get;
            set;
        }

        protected override string Root
        {
            get;
            set;
        }

        /// <summary>
        /// Single-argument forms use an empty device type and permissions set to false.
        /// </summary>
        public ConfigXmlDocument(string filePath) : this (filePath, "", false)
        {
        }

        public ConfigXmlDocument(FileInfo fileInfo) : this(fileInfo, "", false)
        {
        }

        public ConfigXmlDocument(string filePath, string deviceType, bool permissions) : this(new FileInfo(filePath), deviceType, permissions)
        {
        }

        public ConfigXmlDocument(FileInfo file, string deviceType, bool permissions)
        {
            this.Directory = file.DirectoryName;
            // Cuts off the extension: for unit.xml, Extension is ".xml" (4 characters), so
            // FileName becomes "unit"; a name with no extension stays whole.
            this.FileName = file.Name.Substring(0, file.Name.Length - file.Extension.Length);
            this.Permissions = permissions;
            this.Root = deviceType;
        }
    }
}
