/*
 * Base for a block of device settings that a Device owns and that moves between the device's
 * database row and its Modbus registers. Properties marked DatabaseField are written to and read
 * from the table named by TableName, in the row whose ID is the parent's DeviceKey, through the
 * parent's DatabaseComms. Properties marked ModbusRegister are sorted by address and grouped into
 * runs of consecutive addresses. Each run is read or written in one Modbus transfer, and its bytes
 * are split back into the properties in order. Init must set the parent before any of this, since
 * the channels and the key all come from it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Data.Common;
using System.Reflection;
using System.ComponentModel;
using Renriren.Device;
namespace Renriren.Device
{
    public class DeviceDataObject : IDatabaseInteractable, IModbusInteractable
    {
        #region Public

        #region Constructors

        public DeviceDataObject(Device par)
        {
            Init(par);
        }

        #endregion
        #region Properties

        /// <summary>
        /// Set by derived types; ReportProgress sends nothing while this is null or the worker is
        /// not running.
        /// </summary>
        protected BackgroundWorker ProgressThread { get; set; }
        protected IDatabaseConnectionFactory DBFactory { get; set; } = null;

        DatabaseComms IDatabaseInteractable.DBComms
        {
            get
            {
                return DBComms;
            }
            set
            {
                DBComms = value;
            }
        }

        /// <summary>
        /// Reads through to the parent's channel on every access, so a channel assigned on the
        /// Device is seen here at once.
        /// </summary>
        protected DatabaseComms DBComms
        {
            get
            {
                return Parent.DBComms;
            }
            set
            {
                
            }
        }

        ModbusComms IModbusInteractable.MBComms
        {
            get
            {
                return MBComms;
            }
            set
            {
                MBComms = value;
            }
        }

        protected ModbusComms MBComms
        {
            get
            {
                return Parent.MBComms;
            }
            set
            {
                
            }
        }
        /// <summary>
        /// Reads through to the parent's message system on every access.
        /// </summary>
        public ISprintProMessageProc SprintProMesageSystem
        {
            get
            {
                return Parent.SprintProMesageSystem;
            }
            set
            {
               
            }
        }
        /// <summary>
        /// Plain storage with no use in this base.
        /// </summary>
        public int SaveResult { get; set; }
        #endregion

        #region Methods     

        public void Init(Device par)
        {
            Parent = par;
        }

        /// <summary>
        /// Empty in this base; derived types override it to name the table used by every database
        /// read and write.
        /// </summary>
        public virtual string TableName
        {
            get
            {
                return string.Empty;
            }
        }

        /// <summary>
        /// Collects every DatabaseField property, skipping those marked InsertOnly unless insert is
        /// true. They are written as one row whose ID column matches the parent's DeviceKey. Only
        /// DatabaseResult.Success counts as true.
        /// </summary>
        public virtual bool WriteToDatabase(bool insert = false)
        {
            var list = new List<DatabaseComms.ReadWriteObject>();

            foreach (var prop in GetType().GetProperties().Where(x => Attribute.IsDefined(x, typeof(DatabaseField))))
            {
                var att = (DatabaseField)prop.GetCustomAttributes(typeof(DatabaseField), true)[0];

                if (!(att.InsertOnly && !insert))
                {
                    AddToDBList(list, prop);
                }
            }

            var strKey = Parent.DeviceKey.ToString();

            var result = DBComms.WriteValuesToTable(TableName, list, ref strKey, insert, "ID");

            return result == DatabaseComms.DatabaseResult.Success;
        }

        /// <summary>
        /// Reads the row for the parent's DeviceKey and copies its values into matching properties.
        /// </summary>
        public virtual bool ReadFromDatabase()
        {
            return GetValuesFromDatabase(-1, true);
        }

        /// <summary>
        /// The base device and XML operations do nothing and report failure; derived types override
        /// them.
        /// </summary>
        public virtual bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
        {
            return false;
        }

        public virtual bool ReadFromDevice()
        {
            return false;
        }

        public virtual bool ReadFromDeviceThread(BackgroundWorker thread)
        {
            return false;
        }

        public virtual bool WriteToXML(string path)
        {
            return false;
        }

        public virtual bool ReadFromXML(string path)
        {
            return false;
        }

        public virtual bool IsDeviceBusy(BackgroundWorker thread)
        {
            return false;
        }
        #endregion
        #endregion

        #region Private

        #region Properties

        /// <summary>
        /// The cast throws InvalidCastException when the parent is not a Portable; Fixed below
        /// behaves the same way.
        /// </summary>
        protected Portable Portable
        {
            get
            {
                return (Portable)Parent;
            }
        }

        public Device Parent { get; set; } = null;

        protected Fixed Fixed
        {
            get
            {
                return (Fixed)Parent;
            }
        }
        #endregion

        #region Methods

        /// <summary>
        /// A key of -1 means the parent's DeviceKey. Returns true when the query succeeds and
        /// yields a table. With doRead false the properties are left unchanged.
        /// </summary>
        public bool GetValuesFromDatabase(int key = -1, bool doRead = true)
        {
            if (Parent == null)
            {
                throw new NullReferenceException("Parent Device not initialised");
            }

            if (DBComms == null)
            {
                throw new NullReferenceException("Database Comms not initialised");
            }

            if (key == -1)
            {
                key = Parent.DeviceKey;
            }

            DataTable dt = null;

            if (DBComms.GetValuesFromTable(TableName, key.ToString(), "ID") == DatabaseComms.DatabaseResult.Success)
            {
                dt = DBComms.DataTable;
            }

            if (doRead && dt != null)
            {
                InterpretDataTable(dt);
            }

            return dt != null;
        }

        /// <summary>
        /// Expects at least one row and reads only the first.
        /// </summary>
        protected virtual void InterpretDataTable(DataTable table)
        {
            // Loop columns
            var props = GetType().GetProperties().Where(x => Attribute.IsDefined(x, typeof(DatabaseField)));
            
            for(int i = 0; i < table.Columns.Count; i++)
            {
                string name = table.Columns[i].ColumnName;
                
                object val = table.Rows[0][name];
                
                // Columns are matched to DatabaseField properties by exact, case-sensitive name; a
                // column with no matching property is skipped.
                var prop = props.Where(x => x.Name == name).FirstOrDefault();

                if (prop != default(PropertyInfo))
                {
                    AppGlobals.SetValue(this, prop, val);
                }
            }
        }

        /// <summary>
        /// Reads the named columns from the parent's row and returns their values in the same order
        /// as the names, or null when the query does not succeed.
        /// </summary>
        public List<Object> GetValuesFromDatabase(params string[] columns)
        {
            if (Parent == null)
            {
                throw new NullReferenceException("Parent Device not initialised");
            }

            if (DBComms == null)
            {
                throw new NullReferenceException("Database Comms not initialised");
            }

            var list = new List<DatabaseComms.ReadWriteObject>();
            List<Object> rv = null;

            foreach (var col in columns)
            {
                list.Add(new DatabaseComms.ReadWriteObject(col));
            }

            if (DBComms.GetValuesFromTable(TableName, ref list, Parent.DeviceKey.ToString(), "ID") == DatabaseComms.DatabaseResult.Success)
            {
                rv = new List<object>();

                foreach (var val in list)
                {
                    rv.Add(val.Value);
                }
            }

            return rv;
        }

        /// <summary>
        /// Maps the property type to a field type: string (null becomes empty) and bool, with
        /// everything else stored as a number. A DateTime or nullable DateTime is stored as
        /// AppGlobals.CalcSecs of the value, or 0 when null. An enum is stored as its Int32 value.
        /// </summary>
        protected void AddToDBList(List<DatabaseComms.ReadWriteObject> list, PropertyInfo prop)
        {
            var type = prop.PropertyType;
            DatabaseComms.ReadWriteObject.FieldType tp = DatabaseComms.ReadWriteObject.FieldType.NumberType;
            var value = prop.GetValue(this);

            if (type == typeof(string))
            {
                if (value == null)
                {
                    value = "";
                }
                tp = DatabaseComms.ReadWriteObject.FieldType.StringType;
            }
            else if (type == typeof(bool))
            {
                tp = DatabaseComms.ReadWriteObject.FieldType.BooleanType;
            }
            else if (type == typeof(DateTime) || type == typeof(DateTime?))
            {
                if (value == null)
                {
                    value = 0;
                }
                else
                {
                    value = AppGlobals.CalcSecs(Convert.ToDateTime(value));
                }
            }
            else if (type.BaseType == typeof(Enum))
            {
                value = Convert.ToInt32(value);
            }

            AddToDBList(list, prop.Name, value, tp);
        }

        protected void AddToDBList(List<DatabaseComms.ReadWriteObject> list, string propName)
        {
            // Strips square brackets so that a column name such as [Serial] finds the property
            // Serial. An unknown name gives a null property, and the call below then throws.
            var name = propName.Replace("[", "").Replace("]", "");
            var prop = GetType().GetProperty(name);

            AddToDBList(list, prop);
        }

        protected void AddToDBList(List<DatabaseComms.ReadWriteObject> list, string field, object value, DatabaseComms.ReadWriteObject.FieldType tp)
        {
            list.Add(new DatabaseComms.ReadWriteObject(field, value, tp));
        }

        /// <summary>
        /// Returns false without reporting when there is no worker or it is not running. Otherwise
        /// idx goes to the worker as the progress percentage and str as the user state.
        /// </summary>
        protected bool ReportProgress(string str, int idx)
        {
            if (ProgressThread == null)
            {
                return false;
            }

            if (!ProgressThread.IsBusy)
            {
                return false;
            }

            ProgressThread.ReportProgress(idx, str);

            return true;
        }

        /// <summary>
        /// These Read and Write overloads pass straight to the parent Device.
        /// </summary>
        protected bool Write(int Address, byte[] bytes)
        {
            return Parent.Write(Address, bytes);
        }

        protected bool Read(int Address, int Count)
        {
            return Parent.Read(Address, Count);
        }

        protected bool Write(int Address, int Value, ModbusComms.IntegerType Type)
        {
            return Parent.Write(Address, Value, Type);
        }

        protected bool Write(int Address, float Value)
        {
            return Parent.Write(Address, Value);
        }

        /// <summary>
        /// Collects ModbusRegister properties, or only those whose Categories contain the given
        /// category, in ascending register address. Two properties with the same address make
        /// Dictionary.Add throw ArgumentException.
        /// </summary>
        private IEnumerable<PropertyInfo> GetOrderedProperties(string category = "")
        {
            var regAtts = GetType().GetProperties().Where(x => Attribute.IsDefined(x, typeof(ModbusRegister)));

            List<PropertyInfo> rv = new List<PropertyInfo>();
            var dict = new Dictionary<int, PropertyInfo>();

            if (!string.IsNullOrEmpty(category))
            {
                for (int i = 0; i < regAtts.Count(); i++)
                {
                    var prop = regAtts.ElementAt(i);
                    var regAt = prop.GetCustomAttributes(typeof(ModbusRegister), true);
                    var at = (ModbusRegister)regAt[0];

                    if (at.Categories.Contains(category))
                    {
                        dict.Add(at.Address, prop);
                    }
                }
            }
            else
            {
                for (int i = 0; i < regAtts.Count(); i++)
                {
                    var prop = regAtts.ElementAt(i);
                    var regAt = prop.GetCustomAttributes(typeof(ModbusRegister), true);
                    var at = (ModbusRegister)regAt[0];

                    dict.Add(at.Address, prop);
                }
            }

            var ordered = dict.OrderBy(x => x.Key);

            foreach (var item in ordered)
            {
                rv.Add(item.Value);
            }

            return rv;
        }

        /// <summary>
        /// Starts a new ModbusRead whenever an address is not the previous one plus 1. For example,
        /// addresses 10, 11, 12 and 20 give two reads, at 10 and at 20. A run's register count is
        /// the sum of each property's Count, but the grouping test looks only at addresses.
        /// </summary>
        protected bool Read(string category = "")
        {
            int lastAddress = -1;

            List<ModbusRead> commands = new List<ModbusRead>();
            ModbusRead command = null;

            var props = GetOrderedProperties(category);

            foreach (var prop in props)
            {
                var att = (ModbusRegister)prop.GetCustomAttributes(typeof(ModbusRegister), true).First();

                if (command == null || att.Address != lastAddress + 1)
                {
                    // New section
                    command = new ModbusRead(att.Address, this);
                    commands.Add(command);
                }
                lastAddress = att.Address;

                command.Add(prop, att);
            }

            // Read
            return Read(commands);
        }

        /// <summary>
        /// Every run is tried even after one fails. A run's values are taken from
        /// MBComms.ResultBytes only after its own read succeeds, and the result is false if any run
        /// failed.
        /// </summary>
        private bool Read(List<ModbusRead> commands)
        {
            bool rv = true;
            foreach (var command in commands)
            {
                if (Read(command.Address, command.Count))
                {
                    command.ApplyValues(MBComms.ResultBytes);
                }
                else
                {
                    rv = false;
                }
            }
            return rv;
        }
        /// <summary>
        /// Groups runs in the same way as Read(string), but packs each run into bytes and sends it
        /// as one write.
        /// </summary>
        protected bool Write(string category = "")
        {
            int lastAddress = -1;

            List<ModbusWrite> commands = new List<ModbusWrite>();
            ModbusWrite command = null;

            var props = GetOrderedProperties(category);

            foreach (var prop in props)
            {
                var att = (ModbusRegister)prop.GetCustomAttributes(typeof(ModbusRegister), true).First();

                if (command == null || att.Address != lastAddress + 1)
                {
                    // New section
                    command = new ModbusWrite(att.Address);
                    commands.Add(command);
                }
                lastAddress = att.Address;

                command.Add(prop, att, this);
            }

            // Write
            return Write(commands);
        }

        /// <summary>
        /// Every run is sent even after an earlier one fails; the result is false if any failed.
        /// </summary>
        private bool Write(List<ModbusWrite> commands)
        {
            bool rv = true;

            foreach (var command in commands)
            {
                var bytes = command.ToArray();

                if (!Write(command.Address, bytes))
                {
                    rv = false;
                }
            }

            return rv;
        }
        #endregion
        #endregion

        #region Helper Classes

        /// <summary>
        /// Packs one run of register values into a 240-byte buffer. Length advances by two bytes
        /// per register that a property declares, whatever number of bytes its value actually used.
        /// </summary>
        private class ModbusWrite
        {
            private byte[] Bytes = new byte[240];

            public int Address { get; set; } = 0;
            public int Length { get; set; } = 0;

            public ModbusWrite(int address)
            {
                Address = address;
            }

            public void Add(PropertyInfo prop, ModbusRegister att, object obj)
            {
                if (prop.PropertyType == typeof(uint))
                {
                    AppGlobals.AddUInt32ToArray(ref Bytes, Length, Convert.ToUInt32(prop.GetValue(obj, null)), false);
                }
                else if (prop.PropertyType == typeof(ushort))
                {
                    AppGlobals.AddUInt16ToArray(ref Bytes, Length, Convert.ToUInt16(prop.GetValue(obj, null)), false);
                }
                else if (prop.PropertyType == typeof(short))
                {
                    AppGlobals.AddInt16ToArray(ref Bytes, Length, Convert.ToInt16(prop.GetValue(obj, null)));
                }
                else if (prop.PropertyType == typeof(int))
                {
                    AppGlobals.AddInt32ToArray(ref Bytes, Length, Convert.ToInt32(prop.GetValue(obj, null)), false);
                }
                else if (prop.PropertyType == typeof(float) || prop.PropertyType == typeof(decimal))
                {
                    // A decimal property is narrowed to a float before packing.
                    AppGlobals.AddFloatToArray(ref Bytes, Length, Convert.ToSingle(prop.GetValue(obj, null)), false);
                }
                else if (prop.PropertyType == typeof(byte))
                {
                    AppGlobals.AddByteToArray(ref Bytes, Length, Convert.ToByte(prop.GetValue(obj, null)));
                }
                else if (prop.PropertyType == typeof(string))
                {
                    AppGlobals.AddStringToArray(ref Bytes, Length, Convert.ToString(prop.GetValue(obj, null)), false);
                }

                // A uint with Count 2 moves Length from 0 to 4, so the next value is packed at
                // byte 4.
                Length += (att.Count * 2);
            }

            public byte[] ToArray()
            {
                // Returns only the first Length bytes.
                return AppGlobals.CropArray(Bytes, 0, Length, false);
            }
        }

        /// <summary>
        /// One run to read: start Address, total register Count, and the properties of Obj to fill
        /// in address order.
        /// </summary>
        private class ModbusRead
        {
            public int Address { get; set; }

            public int Count { get; set; }
            public Object Obj { get; set; }

            public List<PropertyInfo> Properties { get; set; } = new List<PropertyInfo>();

            public ModbusRead(int address, object obj)
            {
                Address = address;
                Obj = obj;
            }

            public void Add(PropertyInfo prop, ModbusRegister att)
            {
                Properties.Add(prop);
                Count += att.Count;
            }

            /// <summary>
            /// Walks the reply from byte 0, taking attribute.Count × 2 bytes per property in the
            /// order they were added. A ushort with Count 1 followed by a float with Count 2 reads
            /// bytes 0–1 and then 2–5. Stops at the first property that SetValue refuses, leaving
            /// later properties unchanged.
            /// </summary>
            public void ApplyValues(byte[] bytes)
            {
                object val = null;  
                int offset = 0;

                foreach (var prop in Properties)
                {
                    var attribute = (ModbusRegister)prop.GetCustomAttributes(typeof(ModbusRegister), true)[0];

                    if (prop.PropertyType == typeof(uint))
                    {
                        val = AppGlobals.UInt32FromBytes(bytes, offset);
                    }
                    else if (prop.PropertyType == typeof(ushort))
                    {
                        val = AppGlobals.UInt16FromBytes(bytes, offset);
                    }
                    else if (prop.PropertyType == typeof(short) || prop.PropertyType == typeof(byte))
                    {
                        val = AppGlobals.Int16FromBytes(bytes, offset);
                    }
                    else if (prop.PropertyType == typeof(int))
                    {
                        val = AppGlobals.Int32FromBytes(bytes, offset, true);
                    }
                    else if (prop.PropertyType == typeof(float) || prop.PropertyType == typeof(decimal))
                    {
                        val = AppGlobals.FloatFromBytes(bytes, offset);
                    }
                    else if (prop.PropertyType == typeof(string))
                    {
                        // The string length in bytes is twice the register count, so Count 4 reads
                        // 8 bytes.
                        val = AppGlobals.StringFromBytes(bytes, offset, attribute.Count * 2, true);
                    }

                    offset += attribute.Count * 2;

                    if (!AppGlobals.SetValue(Obj, prop, val))
                    {
                        break;
                    }
                }
            }
        }
        #endregion
    }
}
