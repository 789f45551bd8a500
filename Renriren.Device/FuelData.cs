/*
 * Holds one fuel definition, made of an ID, a name, eight 0-indexed constants and a category. It
 * converts that definition to and from a 52-byte record or a database row. In the record the ID
 * sits at byte 0, a 16-byte name at 2, each constant as a 4-byte float at 18 + 4 × index, and the
 * category at 50. ToBytes and the byte constructor use the same offsets, so each reverses the
 * other.
 */
using System;
using System.Data;
using System.Data.OleDb;
using System.Data.SqlClient;

namespace Renriren.Device
{
    public class FuelData
    {
        public short ID { get; set; } = 0;
        public string Name { get; set; } = "";

        private float[] _Constants = new float[8];

        public virtual float get_Constants(int idx)
        {
            return _Constants[idx];
        }

        public virtual void set_Constants(int idx, float value)
        {
            _Constants[idx] = value;
        }

        public short Category { get; set; } = 0;

        public FuelData()
        {
            for (int i = 0; i <= 7; i++)
            {
                set_Constants(i,0);
            }
        }

        public FuelData(byte[] bytes)
        {
            ID = AppGlobals.Int16FromBytes(bytes, 0);
            Name = AppGlobals.StringFromBytes(bytes, 2, 16, true);
            for (int i = 0; i <= 7; i++)
            {
                set_Constants(i, AppGlobals.FloatFromBytes(bytes, 18 + 4 * i));
            }
            Category = AppGlobals.Int16FromBytes(bytes, 50);            
        }

        public FuelData(DataRow row)
        {
            ID = Convert.ToInt16(row["ID"]);
            Name = (string)row["Name"];
            for (int i = 0; i <= 7; i++)
            {
                // Each ConstantN column must hold a float, because unboxing a double with this
                // cast throws InvalidCastException.
                set_Constants(i, (float)row["Constant" + i.ToString()]);
            }
            Category = Convert.ToInt16(row["Category"]);
        }

        /// <summary>
        /// Keeps the caller's array by reference, so later changes to it show here, and Category
        /// stays 0.
        /// </summary>
        public FuelData(short id, string name, float[] constants)
        {
            ID = id;
            Name = name;
            _Constants = constants;
        }

        public byte[] ToBytes()
        {
            byte[] bytes = new byte[52];

            AppGlobals.AddInt16ToArray(ref bytes, 0, ID);
            AppGlobals.AddStringToArray(ref bytes, 2, Name, false);
            for (int i = 0; i <= 7; i++)
            {
                AppGlobals.AddFloatToArray(ref bytes, 18 + 4 * i, get_Constants(i), false);
            }
            AppGlobals.AddInt16ToArray(ref bytes, 50, Category);

            return bytes;
        }
    }
}
