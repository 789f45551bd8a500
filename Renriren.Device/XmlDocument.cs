using System;
using System.Linq;
using System.Security.AccessControl;
using System.Security.Principal;
using System.Xml.XPath;
using System.IO;
using System.Xml.Linq;


namespace Renriren.Device
{
    public abstract class XmlDocument
    {
        protected string FilePath;

        protected abstract string FileName { get; set; }
        protected abstract string Root { get; set; }
        protected abstract string Directory { get; set; }
        protected abstract string Extension { get; set; }
        protected abstract bool Permissions { get; set; }

        /// <summary>
        /// Gets the value of a setting
        /// </summary>
        public object GetSetting(string category, string title, string defaultValue)
        {
            var doc = GetDocument();
            var elem = GetItem(doc, category, title);

            return string.IsNullOrEmpty(elem.Value) ? defaultValue : elem.Value;
        }

        /// <summary>
        /// Saves a single setting to the settings file
        /// </summary>
        public void SaveSetting(string category, string title, string value)
        {
            var doc = GetDocument();
            var elem = GetItem(doc, category, title);

            elem.SetValue(value);

            doc.Save(FilePath);
        }

        /// <summary>
        /// Retrieves the settings document, creating one if necessary
        /// </summary>
        protected XDocument GetDocument()
        {
            XDocument doc = null;
            var path = Directory + "\\";
            FilePath = path + FileName + "." + Extension;

            if (!File.Exists(FilePath))
            {
                DirectoryInfo di = System.IO.Directory.CreateDirectory(path);
                if (Permissions)
                {
                    try
                    {
                        DirectorySecurity ds = di.GetAccessControl();
                        SecurityIdentifier sIdent = new SecurityIdentifier(WellKnownSidType.WorldSid, null);
                        ds.AddAccessRule(new FileSystemAccessRule(sIdent, FileSystemRights.Modify, InheritanceFlags.ContainerInherit | InheritanceFlags.ObjectInherit, PropagationFlags.NoPropagateInherit, AccessControlType.Allow));

                        di.SetAccessControl(ds);
                    }
                    catch (Exception)
                    {
                        // If we are not permitted to save these settings, no one cares.
                    }
                }

                doc = new XDocument(new XDeclaration("1.0", "ascii", "yes"), new XElement(Root.Replace(" ", "_")));
                doc.Save(FilePath);
            }
            else
            {
                doc = XDocument.Load(FilePath);
            }

            return doc;
        }

        /// <summary>
        /// Gets an XML element with the appropriate name
        /// </summary>
        /// <param name="parent">The elements parent node</param>
        /// <param name="item">The item to search for</param>
        /// <returns>Returns the item, or null if the element does not have a matching element</returns>
        private XElement GetElement(XElement parent, string item)
        {
            XElement result = null;

            if (parent.HasElements)
            {
                foreach (var elem in parent.Elements())
                {
                    if ((elem.Name == item))
                    {
                        result = elem;
                        break;
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// Returns a category
        /// </summary>
        /// <remarks>
        /// If the category does not exist, no exception is raised, instead the category is created
        /// </remarks>
        private XElement GetCategory(XElement root, string category)
        {

            XElement elem = GetElement(root, category);

            // If the category does not exist, create it
            if (elem == null)
            {
                elem = new XElement(category);
                root.Add(elem);
                root.Save(FilePath);
            }

            return elem;
        }

        /// <summary>
        /// Gets an item
        /// </summary>
        /// <remarks>
        /// If the item does not exist, no exception is raised, instead the item is created
        /// </remarks>
        private XElement GetItem(XDocument doc, string category, string title)
        {
            XElement root = doc.Element(Root.Replace(" ", "_"));
            XElement cat = GetCategory(root, category);
            return GetItem(root, cat, title);
        }

        /// <summary>
        /// Gets an item
        /// </summary>
        /// <remarks>
        /// If the item does not exist, no exception is raised, instead the item is created
        /// </remarks>
        private XElement GetItem(XElement rootElem, XElement category, string title)
        {
            XElement item = GetElement(category, title);

            if ((item == null))
            {
                item = new XElement(title);
                category.Add(item);
                rootElem.Save(FilePath);
            }

            return item;
        }

        public string GetRoot()
        {
            var doc = GetDocument();
            Root = doc.Elements().First().Name.ToString();

            return Root;
        }
    }
}
