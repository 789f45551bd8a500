using System;
using System.Data.SqlClient;
using System.Windows;
using System.Xml.Linq;
using Renriren.Device;
using System.Data.OleDb;

namespace Renriren.Device
{
    public class DBColumn
    {
        /// <summary>
        /// Definition of column types
        /// </summary>
        public enum ColumnType { None, Int16, Int32, Float, Double, String, DateTime, Boolean, ByteArray }

        /// <summary>
        /// Is the column a primary key
        /// </summary>
        /// <value><c>true</c> if this instance is key; otherwise, <c>false</c>.</value>
        public bool IsKey { get; set; } = false;
        /// <summary>
        /// Column name
        /// </summary>
        /// <value>The name.</value>
        public string Name { get; set; } = "";
        /// <summary>
        /// Type of column.
        /// </summary>
        /// <value>The type.</value>
        public ColumnType Type { get; set; } = ColumnType.None;
        /// <summary>
        /// Max size for strings/byte arrays
        /// </summary>
        /// <value>The size of the max.</value>
        public int MaxSize { get; set; } = 0;
        /// <summary>
        /// Gets or sets the default value.
        /// </summary>
        /// <value>The default value.</value>
        public string DefaultValue { get; set; }
        /// <summary>
        /// Parse the specified column element in the XML file.
        /// </summary>
        /// <param name="column">Column definition element</param>
        public void Parse(XElement column)
        {
            // IsKey is true only for "TRUE" (any case) or "1". Any other text gives false. Every
            // child element read here must exist, or .Value throws NullReferenceException.
            IsKey = column.Element("IsKey").Value.Equals("TRUE", StringComparison.OrdinalIgnoreCase) ||
                column.Element("IsKey").Value.Equals("1", StringComparison.OrdinalIgnoreCase) ? true : false;
            Name = column.Element("Name").Value;
            // The Type text must match a ColumnType name exactly, including case, or Enum.Parse
            // throws. MaxSize must be numeric even for types that ignore it.
            Type = (ColumnType)Enum.Parse(typeof(ColumnType), column.Element("Type").Value);
            MaxSize = Convert.ToInt32(column.Element("MaxSize").Value);
            DefaultValue = column.Element("DefaultValue").Value;
        }
        /// <summary>
        /// Gets the type as a string.
        /// </summary>
        /// <returns>The type string.</returns>
        public string GetTypeString()
        {
            string type = "";

            // Maps each column type to the Access/Jet type name used in DDL. None gives an empty
            // string, so a column definition built from it has no type.
            switch (Type)
            {
                case ColumnType.None:
                    break;
                case ColumnType.Int16:
                    type = "Integer";
                    break;
                case ColumnType.Int32:
                    // An Int32 key column becomes an autoincrementing COUNTER. Every other Int32
                    // column becomes Long.
                    if (IsKey)
                        type = "COUNTER";       // Autoincrement - note meaningless for a database where IsKey not meaningful, e.g. a report
                    else
                        type = "Long";
                    break;
                case ColumnType.Float:
                    type = "Single";
                    break;
                case ColumnType.Double:
                    type = "Double";
                    break;
                case ColumnType.String:
                    // MaxSize sets the text length, e.g. 50 gives Text(50). A MaxSize of 0 still
                    // produces Text(0).
                    type = "Text(" + MaxSize + ")";
                    break;
                case ColumnType.DateTime:
                    type = "DateTime";
                    break;
                case ColumnType.Boolean:
                    type = "YesNo";
                    break;
                case ColumnType.ByteArray:
                    type = "LongBinary";
                    break;
            }
            return type;
        }
    }
}
