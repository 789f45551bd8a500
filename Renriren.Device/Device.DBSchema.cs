/*
 * Loads a database layout described in XML: a DBRoot element with Name, Version, DefaultPath, Type
 * and DeviceType children, followed by DBTable elements that each hold DBColumn elements. Each
 * constructor except the parameterless one parses at once, and each Parse overload clears the
 * earlier state before reading. A parse that fails, for example on a missing element or an enum
 * name that does not match, clears the parsed fields and the document again. IsValid is then true
 * only after a parse that ran to the end.
 */
using System;
using System.Collections.Generic;
using System.Xml.Linq;
using System.Reflection;

namespace Renriren.Device
{
    public class DBSchema
    {
        #region Public

        public enum SchemaType
        {
            None = 0,
            User = 1,
            Device = 2
        }

        #region Properties
        public DeviceType DeviceType { get; set; } = DeviceType.Unknown;

        public string Name { get; set; } = "";

        public string Version { get; set; } = "";

        public string DefaultPath { get; set; } = "";

        public SchemaType Type { get; set; } = SchemaType.None;

        public List<DBTable> Tables { get; set; } = new List<DBTable>();

        public bool IsValid
        {
            get
            {
                // False whenever no document is held; Clear sets both this and _IsValid to the
                // failing state.
                if (XmlDocument == null)
                {
                    return false;
                }
                else
                { 
                    return _IsValid;
                }
            }
        }
        #endregion

        #region Constructors

        public DBSchema()
        {
        }

        public DBSchema(string path)
        {
            Parse(path);
        }

        public DBSchema(Assembly assembly, string resourceName)
        {
            // The resource name is prefixed with the assembly's simple name: assembly App with
            // resource Schema.xml looks up App.Schema.xml. A missing resource leaves the object at
            // its defaults with IsValid false.
            var st = assembly.GetManifestResourceStream(assembly.GetName().Name + "." + resourceName);

            // If we've loaded a manifest resource
            // successfully, parse it.
            if (st != null)
            {
                var doc = XDocument.Load(st);
                Parse(doc);
            }
        }

        public DBSchema(XDocument doc)
        {
            Parse(doc);
        }
        #endregion

        #region Methods

        public bool Parse(string path)
        {
            Clear();

            // Clear runs before loading, so if XDocument.Load throws, the old schema is already
            // gone and the exception reaches the caller instead of a false result.
            XmlDocument = XDocument.Load(path);

            return Parse();
        }

        public bool Parse(XDocument doc)
        {
            Clear();

            XmlDocument = doc;

            return Parse();
        }

        public bool Parse()
        {
            bool rv = false;

            if (XmlDocument == null)
            {
                return false;
            }

            try
            {
                // A missing element makes the following .Value call throw, which the catch below
                // turns into a false result.
                var root = XmlDocument.Element("DBRoot");

                Name = root.Element("Name").Value;
                Version = root.Element("Version").Value;
                DefaultPath = root.Element("DefaultPath").Value;
                // Enum.Parse accepts a member name or a number, such as "User" or "1"; any other
                // text throws and fails the whole parse.
                Type = (SchemaType)Enum.Parse(typeof(SchemaType), root.Element("Type").Value);
                DeviceType = (DeviceType)Enum.Parse(typeof(DeviceType), root.Element("DeviceType").Value);

                Tables.Clear();

                var xTables = root.Elements("DBTable");

                foreach (var xTable in xTables)
                {
                    var table = new DBTable();

                    table.Parse(xTable);

                    Tables.Add(table);
                }

                _IsValid = true;

                rv = true;
            }
            catch (Exception)
            {
                // Discards any tables read so far and the document, so IsValid reports false.
                Clear();

                rv = false;
            }

            return rv;
        }
        #endregion
        #endregion
        
        #region Private
        #region Data
        private bool _IsValid;
        private XDocument XmlDocument = null;
        #endregion

        #region Methods
        private void Clear()
        {
            XmlDocument = null;

            Name = "";
            DefaultPath = "";
            Type = SchemaType.None;
            DeviceType = DeviceType.Unknown;
            Tables = new List<DBTable>();

            _IsValid = false;
        }
        #endregion
        #endregion
    }


    public class DBTable
    {
        public string Name { get; set; }

        public List<DBColumn> Columns { get; set; } = new List<DBColumn>();
        
        /// <summary>
        /// Reads the table name and replaces the column list with one DBColumn per DBColumn child,
        /// in document order. A missing Name element throws here, and DBSchema.Parse catches it.
        /// </summary>
        public void Parse(XElement table)
        {
            Name = table.Element("Name").Value;

            Columns.Clear();

            var xColumns = table.Elements("DBColumn");

            foreach (var xColumn in xColumns)
            {
                var column = new DBColumn();

                column.Parse(xColumn);

                Columns.Add(column);
            }
        }
    }
}
