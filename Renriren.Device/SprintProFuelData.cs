/*
 * Holds a fuel definition with up to twelve 0-indexed constants whose used count depends on
 * firmware version. Version 1.09 or later uses indexes 0 to 11; earlier versions use 0 to 8.
 */
using System;
using System.Data;
using System.Data.OleDb;
using System.Data.SqlClient;

namespace Renriren.Device
{
    public class SprintProFuelData
    {
        private float[] _Constants = new float[12];

        public short ID { get; set; } = 0;
        public string Name { get; set; } = "";
        public float get_Constants(int idx)
        {
            return _Constants[idx];
        }

        public void set_Constants(int idx, float value)
        {
            _Constants[idx] = value;
        }

        private int lastConstantIndex = 0;
        public short Category { get; set; } = 0;

        /// <summary>
        /// Fills indexes 0 to lastConstantIndex with zero; a new array is already zeroed.
        /// </summary>
        public SprintProFuelData(float version)
        {
            // The (float) cast makes the threshold the same float as a 1.09f version, so exactly
            // 1.09 counts as the newer layout.
            if (version >= (float)1.09)
                lastConstantIndex = 11;
            else
                lastConstantIndex = 8;

            for (int i = 0; i <= lastConstantIndex; i++)
            {
                set_Constants(i, 0);
            }
        }

        public SprintProFuelData(DataRow row, float version)
        {
            ID = Convert.ToInt16(row["ID"]);
            Name = (string)row["Name"];

            // With version 1.08 only Constant0 to Constant8 are read, so the row needs no
            // Constant9 to Constant11 columns and those slots stay 0.
            if (version >= (float)1.09)
                lastConstantIndex = 11;
            else
                lastConstantIndex = 8;

            for (int i = 0; i <= lastConstantIndex; i++)
            {
                set_Constants(i, (float)Convert.ToDouble(row["Constant" + i.ToString()]));
            }
            Category = Convert.ToInt16(row["Category"]);
        }

        /// <summary>
        /// Keeps the caller's array by reference and leaves lastConstantIndex at 0.
        /// </summary>
        public SprintProFuelData(short id, string name, float[] constants)
        {
            ID = id;
            Name = name;
            _Constants = constants;
        }
    }
}
