/*
 * Loads a device's asset record from the database table AssetData into six properties. Retrieve
 * names the six columns it wants, asks the parent device's database link to fill them for the row
 * whose Serial column matches the parent's serial, and copies the filled values into the
 * properties. The parent must be set, and must have a database link and a serial, before Retrieve
 * is called.
 */
using System;
using System.Linq;
using System.Collections.Generic;

namespace Renriren.Device
{
    public class AssetData
    {
        /// <summary>
        /// Device whose Serial selects the row and whose DBComms does the lookup.
        /// </summary>
        public Device Parent { get; set; }

        public string AssetName { get; set; }
        public string AssetGroup { get; set; }
        public DateTime LastSeen { get; set; }
        public string LastUser { get; set; }
        public DateTime BumpDue { get; set; }
        public DateTime CalDue { get; set; }

        public AssetData(Device dev)
        {
            Parent = dev;
        }

        /// <summary>
        /// Properties change only on Success; on NoRows, or on any other result, they keep their
        /// previous values.
        /// </summary>
        public void Retrieve()
        {
            List<DatabaseComms.ReadWriteObject> items = new List<DatabaseComms.ReadWriteObject>();

            items.Add(new DatabaseComms.ReadWriteObject("Name"));
            items.Add(new DatabaseComms.ReadWriteObject("Group"));
            items.Add(new DatabaseComms.ReadWriteObject("LastSeen"));
            items.Add(new DatabaseComms.ReadWriteObject("LastUser"));
            items.Add(new DatabaseComms.ReadWriteObject("BumpDue"));
            items.Add(new DatabaseComms.ReadWriteObject("CalDue"));

            // The list is passed by ref so the call can fill in each object's Value for the
            // requested Field.
            switch (Parent.DBComms.GetValuesFromTable("AssetData", ref items, Parent.Serial, "Serial"))
            {
                case DatabaseComms.DatabaseResult.Success:
                    // Keys the results by field name so they can be read by name rather than by
                    // list position; the six names are distinct, so no key is duplicated.
                    Dictionary<string, DatabaseComms.ReadWriteObject> dict = items.ToDictionary(x => x.Field);
                    AssetName = Convert.ToString(dict["Name"].Value);
                    AssetGroup = Convert.ToString(dict["Group"].Value);
                    // Date columns go through AppGlobals.CalcDate instead of Convert, unlike the
                    // text columns.
                    LastSeen = AppGlobals.CalcDate(dict["LastSeen"].Value);
                    LastUser = Convert.ToString(dict["LastUser"].Value);
                    BumpDue = AppGlobals.CalcDate(dict["BumpDue"].Value);
                    CalDue = AppGlobals.CalcDate(dict["CalDue"].Value);
                    break;
                case DatabaseComms.DatabaseResult.NoRows:
                    break;
            }
        }
    }
}
