/*
 * Shared, process-wide static state and helpers for talking to devices: string-keyed maps of
 * mutexes, counts and serial ports, a handshake object and a default database factory. Most of the
 * code converts between device register bytes and .NET values. The readers crop a slice and
 * reverse it so that BitConverter sees the most significant byte first on a little-endian host.
 * The writers place values into a caller-supplied buffer at a given index. It also computes the
 * Modbus CRC-16, converts between DateTime and seconds since the Unix epoch, fills object
 * properties by reflection, and folds a byte array into a 32-bit code.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.IO.Ports;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Threading;
using Modbus.IO;


namespace Renriren.Device
{
    // needs to be inprosc to share the static memory when accessing external comms devices
    public static class AppGlobals
    {
        /// <summary>
        /// Process-wide maps keyed by string; as plain Dictionary instances they need outside
        /// locking if several threads add or remove entries.
        /// </summary>
        public static Dictionary<string, Mutex> mutComms = new Dictionary<string, Mutex>();
        public static Dictionary<string, int> mutCount = new Dictionary<string, int>();
        public static Dictionary<string, Mutex> mutTimer = new Dictionary<string, Mutex>();
        public static Dictionary<string, Mutex> ptMutex = new Dictionary<string, Mutex>();
        /// <summary>
        /// Thread-safe map from a string key to a SerialPort, shared by every caller in the
        /// process.
        /// </summary>
        public static ConcurrentDictionary<string, SerialPort> COMPorts = new ConcurrentDictionary<string, SerialPort>();

        /// <summary>
        /// Starts null; nothing in this class assigns it.
        /// </summary>
        public static HandShakeObject HSObj = null;

        /// <summary>
        /// Unix epoch, built fresh on each read with DateTimeKind.Unspecified; every date/time
        /// conversion below counts seconds from it.
        /// </summary>
        public static DateTime BaseDate { get { return new DateTime(1970, 1, 1, 0, 0, 0, 0); } }

        /// <summary>
        /// Grabs description from description attribute decoration, orhterwise returns using ToString()
        /// </summary>
        /// <param name="EnumConstant">The member of the enum to get value of</param>
        /// <returns></returns>
        public static string GetEnumDescription(Enum EnumConstant)
        {
            // Starts with the member name, so undecorated members return that name unchanged.
            string description = EnumConstant.ToString();

            // For a value that is not a single named member, such as an undefined number or a
            // flags combination, ToString yields no field name, GetField returns null and the next
            // line throws NullReferenceException.
            FieldInfo fi = EnumConstant.GetType().GetField(EnumConstant.ToString());

            DescriptionAttribute[] attributes = (DescriptionAttribute[])fi.GetCustomAttributes(typeof(DescriptionAttribute), false);

            // Only the first DescriptionAttribute counts.
            if (attributes != null && attributes.Length > 0) description = attributes[0].Description;

            return description;
        }

        /// <summary>
        /// Converts value to the property's type and assigns it. Returns false only when prop is
        /// null; a read-only property returns true without being written, so callers treat it as
        /// handled.
        /// </summary>
        public static bool SetValue(object obj, PropertyInfo prop, object value)
        {
            if (prop == null) return false; //property doesn't exist
            if (!prop.CanWrite) return true; //property read-only

            Type propType = prop.PropertyType;
            if (propType == typeof(UInt16))
            {
                prop.SetValue(obj, Convert.ToUInt16(value), null);
            }
            else if (propType == typeof(UInt32))
            {
                prop.SetValue(obj, Convert.ToUInt32(value), null);
            }
            else if (propType == typeof(DateTime) || propType == typeof(DateTime))
            {
                prop.SetValue(obj, CalcDate(value), null);
            }
            else if (propType == typeof(Int16))
            {
                // Only this branch maps DBNull to zero; the UInt16, UInt32 and decimal branches
                // pass DBNull to Convert, which throws InvalidCastException.
                if (value == DBNull.Value) value = 0;
                prop.SetValue(obj, Convert.ToInt16(value), null);
            }
            else if (propType == typeof(decimal))
            {
                prop.SetValue(obj, Convert.ToDecimal(value), null);
            }
            else
            {
                // Other types are assigned as they arrive, with DBNull turned into null, so value
                // must already match the property's type.
                prop.SetValue(obj, (DBNull.Value.Equals(value) ? null : value), null);
            }
            return true;
        }

        public static bool SetValue(object obj, string propName, object value)
        {
            // GetProperty returns null for an unknown or non-public name, which the overload above
            // reports as false.
            PropertyInfo prop = obj.GetType().GetProperty(propName);
            return SetValue(obj, prop, value);
        }

        /// <summary>
        /// No factory is set until a caller assigns one.
        /// </summary>
        public static IDatabaseConnectionFactory DefaultDBFactory { get; set; } = null;

        #region modbus helpers

        /// <summary>
        /// Computes the Modbus RTU CRC-16. It starts at 0xFFFF and XORs each byte into the low
        /// byte. For each of that byte's 8 bits it then shifts right once and XORs in the reflected
        /// polynomial 0xA001 whenever the bit shifted out was 1. An empty array returns 0xFFFF.
        /// </summary>
        public static ushort GetCRC(byte[] bytes)
        {
            // adapted from http://www.digi.com/wiki/developer/index.php/Modbus_Communication

            ushort crc = 0xFFFF;  /* start value, changes per char.*/
            int LSB = 0;        /* flag for whether a LSB occured  */
            foreach (byte b in bytes)
            {
                crc ^= b;          /* XOR byte into LSByte */
                for (int Bit = 0; Bit <= 7; Bit++)
                {
                    LSB = crc & 0x0001;
                    // Masking with 0xFFFE and then dividing by two is a logical right shift by
                    // one; the 0x7FFF mask keeps the top bit clear.
                    crc = Convert.ToUInt16(((crc & 0xFFFE) / 2) & 0x7FFF);

                    if (LSB > 0)
                        crc ^= 0xA001;    /* XOR with the MODBUS poly generator and store in CRC*/
                }/* for loop*/

            }/* for loop*/
            return crc; /* return 16bit CRC */
        }
        /// <summary>
        /// Modulo that lands in 0..div-1 for a positive div: Remainder(-3, 5) gives -3 % 5 = -3,
        /// plus 5 = 2. A zero div throws DivideByZeroException.
        /// </summary>
        public static short Remainder(short val, short div)
        {
            int mod = val % div;
            if (mod < 0) mod += div;
            return (short)mod;
        }

        /// <summary>
        /// Copies length bytes from startIndex into a new array, optionally reversed. A negative
        /// index or length returns the input array itself rather than a copy, and a slice past the
        /// end makes Array.Copy throw ArgumentException.
        /// </summary>
        public static byte[] CropArray(byte[] bytes, int startIndex, int length, bool reverse = false)
        {
            if (startIndex < 0 || length < 0) return bytes;
            byte[] tmp = new byte[length];
            Array.Copy(bytes, startIndex, tmp, 0, length);
            if (reverse) Array.Reverse(tmp);
            return tmp;
        }
        public static string StringFromBytes(byte[] bytes, int StartIndex, int Length, bool stripNulls = true)
        {
            // Each byte is decoded as ASCII, and bytes above 127 become '?'.
            var str = Encoding.ASCII.GetString(bytes, StartIndex, Length);
            // Removes NUL padding anywhere in the string, not only at the end.
            if (stripNulls) str = str.Replace(Convert.ToChar(0).ToString(), "");
            // An empty character array makes TrimEnd remove trailing white space.
            str = str.TrimEnd(new char[] { });
            return str;
        }
        public static float FloatFromBytes(byte[] bytes, int StartIndex)
        {
            // Device floats arrive most significant byte first, and reversing them gives the order
            // BitConverter reads on a little-endian host: 3F 80 00 00 becomes 00 00 80 3F, which
            // is 1.0f.
            bytes = CropArray(bytes, StartIndex, 4, true);
            float val = BitConverter.ToSingle(bytes, 0);
            return val;
        }
        public static short Int8FromBytes(byte[] bytes, int StartIndex)
        {
            bytes = CropArray(bytes, StartIndex, 1);
            // The byte is unsigned, so the result is 0..255.
            short val = Convert.ToInt16(bytes[0]);
            return val;
        }
        public static short Int16FromBytes(byte[] bytes, int StartIndex = 0)
        {
            // Reverses the two bytes so they are read most significant first on a little-endian
            // host: 01 02 becomes 258.
            bytes = CropArray(bytes, StartIndex, 2, true);
            short val = BitConverter.ToInt16(bytes, 0);
            return val;
        }
        public static UInt16 UInt16FromBytes(byte[] bytes, int StartIndex)
        {
            bytes = CropArray(bytes, StartIndex, 2, true);

            UInt16 val = BitConverter.ToUInt16(bytes, 0);
            return val;
        }
        public static Int32 Int32FromBytes(byte[] bytes, int StartIndex, bool reverse = true)
        {
            // Unlike the other readers, reversal can be turned off here to read a value already in
            // host order.
            bytes = CropArray(bytes, StartIndex, 4, reverse);
            Int32 val = BitConverter.ToInt32(bytes, 0);
            return val;
        }
        public static UInt32 UInt32FromBytes(byte[] bytes, int StartIndex = 0)
        {
            bytes = CropArray(bytes, StartIndex, 4, true);
            UInt32 val = BitConverter.ToUInt32(bytes, 0);
            return val;
        }
        public static Boolean BoolFromBytes(byte[] bytes, int StartIndex)
        {
            // Treats the two-byte register at StartIndex as a flag: any nonzero value is true.
            UInt16 bit = UInt16FromBytes(bytes, StartIndex);
            return (bit == 0 ? false : true);
        }

        /// <summary>
        /// Writes the float's four bytes through AddQuadToArray, so the same word ordering applies.
        /// </summary>
        public static void AddFloatToArray(ref byte[] bytes, int insertIndex, float value, bool flip = false)
        {
            // pattern 1
            byte[] temp = BitConverter.GetBytes(value);
            AddQuadToArray(ref bytes, insertIndex, temp, flip);
        }
        public static void AddInt16ToArray(ref byte[] bytes, int insertIndex, Int16 value)
        {
            // No reordering: the two bytes go in host order, unlike AddUInt16ToArray with flip.
            byte[] temp = BitConverter.GetBytes(value);
            Array.Copy(temp, 0, bytes, insertIndex, 2);
        }
        public static void AddUInt16ToArray(ref byte[] bytes, int insertIndex, UInt16 value, bool flip = false)
        {
            byte[] temp = BitConverter.GetBytes(value);
            if (flip) Array.Reverse(temp);
            Array.Copy(temp, 0, bytes, insertIndex, 2);
        }
        public static void AddBoolToArray(ref byte[] bytes, int insertIndex, bool value)
        {
            // Writes a full two-byte word, 1 or 0, in host order because flip is left false.
            AddUInt16ToArray(ref bytes, insertIndex, (UInt16)(value ? 1 : 0));
        }
        public static void AddInt32ToArray(ref byte[] bytes, int insertIndex, Int32 value, bool flip = false)
        {
            byte[] temp = BitConverter.GetBytes(value);
            AddQuadToArray(ref bytes, insertIndex, temp, flip);
        }
        public static void AddUInt32ToArray(ref byte[] bytes, int insertIndex, UInt32 value, bool flip = false)
        {
            byte[] temp = BitConverter.GetBytes(value);
            AddQuadToArray(ref bytes, insertIndex, temp, flip);
        }
        /// <summary>
        /// Writes one byte per character, the low byte of its UTF-16 code on a little-endian host.
        /// Without flip, characters land at offsets 1,0,3,2,5,4..., swapping each pair, so "ABCD"
        /// is stored as B A D C; with flip they are stored in sequence. The buffer must already be
        /// large enough. An odd-length string without flip puts its last character one byte past
        /// its length, e.g. "ABC" fills offsets 1, 0 and 3.
        /// </summary>
        public static void AddStringToArray(ref byte[] bytes, int insertIndex, string value, bool flip = false)
        {
            // A null string writes nothing.
            if (value == null) value = "";

            int j = flip ? 0 : 1;
            foreach (char c in value)
            {
                byte[] temp = BitConverter.GetBytes(c);
                Array.Copy(temp, 0, bytes, insertIndex + j, 1);
                if (!flip)
                {
                    if (j % 2 == 1)
                        j -= 1;
                    else
                        j += 3;
                }
                else
                    j += 1;
            }
        }

        public static void AddByteToArray(ref byte[] bytes, int insertIndex, byte value)
        {
            bytes[insertIndex] = value;
        }

        /// <summary>
        /// Reorders the four bytes from BitConverter and copies them into bytes at insertIndex.
        /// Without flip, j is 2 and temp[i] = value[(i+2)%4], which swaps the two 16-bit halves: on
        /// a little-endian host 0x11223344 gives 44 33 22 11 and is stored as 22 11 44 33. With
        /// flip, j is 0 and the bytes are copied unchanged.
        /// </summary>
        private static void AddQuadToArray(ref byte[] bytes, int insertIndex, byte[] value, bool flip = false)
        {
            int j = flip ? 0 : 2;
            byte[] temp = new byte[4] { 0, 0, 0, 0 };
            for (int i = 0; i <= 3; i++)
            {
                temp[i] = value[(i + j) % 4];
            }
            Array.Copy(temp, 0, bytes, insertIndex, 4);
        }

        #endregion
        #region date/time conversion

        /// <summary>
        /// Turns a count of seconds since BaseDate into a DateTime. An int is taken as signed, a
        /// uint goes through CalcDateUS, and any other value goes through Convert.ToInt32. If that
        /// conversion fails, e.g. for DBNull or a long above Int32.MaxValue, the result stays
        /// BaseDate.
        /// </summary>
        public static DateTime CalcDate(object secs)
        {
            DateTime dt = BaseDate;

            if (secs is int)
                dt = CalcDateS((int)secs);
            else if (secs is uint)
                dt = CalcDateUS((uint)secs);
            else
            {
                try
                {
                    dt = CalcDateS(Convert.ToInt32(secs));
                }
                catch (Exception)
                {
                }
            }

            return dt;
        }

        private static DateTime CalcDateUS(UInt32 secs)
        {
            //Ignore if max uinteger
            if (secs > Convert.ToUInt32(Int32.MaxValue))
            {
                // Values above Int32.MaxValue are reinterpreted as signed, so 0xFFFFFFFF becomes
                // -1 and yields one second before BaseDate.
                return CalcDateS(unchecked((int)secs));
            }

            return BaseDate.AddSeconds(secs);
        }

        private static DateTime CalcDateS(Int32 secs)
        {
            return BaseDate.AddSeconds(secs);
        }

        /// <summary>
        /// Clamps dt to the range from BaseDate to BaseDate plus Int32.MaxValue seconds so the
        /// result always fits an int, e.g. 1970-01-01 00:01:00 gives 60. Convert.ToInt32 rounds
        /// fractional seconds to the nearest whole second, with halves going to even.
        /// </summary>
        public static int CalcSecs(DateTime dt)
        {
            if (dt < BaseDate) //dt = BaseDate < 1970
                dt = BaseDate;
            if (dt > BaseDate.AddSeconds(Int32.MaxValue)) //dt > 2038
                dt = BaseDate.AddSeconds(Int32.MaxValue);

            TimeSpan ts = dt.Subtract(BaseDate);
            return Convert.ToInt32(ts.TotalSeconds);
        }
        #endregion

        /// <summary>
        /// Pads with trailing spaces up to len; a longer string is returned untouched, never
        /// truncated. A null string throws NullReferenceException.
        /// </summary>
        public static string StringToLength(string str, int len)
        {
            while (str.Length < len)
            {
                str += " ";
            }
            return str;
        }

        /// <summary>
        /// Folds a byte array into a 32-bit code. A type of 0, 1 or 2 selects a set of five
        /// constants; any other type leaves them all zero, and the result is then 0. Each pass
        /// takes a 4-byte block and multiplies each byte plus a small offset by its own constant.
        /// It masks the sum to 32 bits and XORs it into controls[0], which is returned.
        /// </summary>
        public static uint CalculateIRmaxVerifyCode(byte[] bytes, int type)
        {
            uint[] controls = new uint[] { 0, 0, 0, 0, 0 };
            switch (type)
            {
                case 0:
                    controls[0] = 1563136095;
                    controls[1] = 17424400;
                    controls[2] = 372279702;
                    controls[3] = 711524859;
                    controls[4] = 2065867862;
                    break;
                case 1:
                    controls[0] = 311956037;
                    controls[1] = 271114258;
                    controls[2] = 623939478;
                    controls[3] = 862921211;
                    controls[4] = 2332603538;
                    break;
                case 2:
                    controls[0] = 3794202962;
                    controls[1] = 1997137938;
                    controls[2] = 3124529556;
                    controls[3] = 2323304947;
                    controls[4] = 278521073;
                    break;

            }
            // The do-while runs once even for an empty array, so bytes[0] then throws
            // IndexOutOfRangeException; callers need at least one byte.
            int offset = 0;
            int length = bytes.Count();
            ulong temp = 0;
            // In a block shorter than four bytes, each missing byte's term uses the block offset
            // instead: for a 6-byte array, the block at offset 4 reads bytes[5] and uses 4 in
            // place of bytes[6] and bytes[7].
            do
            {
                // calculate ix 
                if (offset + 1 < length)
                    temp = controls[1] * (ulong)((bytes[offset + 1] + 1) * 2);
                else
                    temp = controls[1] * (ulong)(offset);
                if (offset + 3 < length)
                    temp += controls[2] * (ulong)(bytes[offset + 3] + 2);
                else
                    temp += controls[2] * (ulong)offset;
                if (offset + 2 < length)
                    temp += controls[3] * (ulong)((bytes[offset + 2] + 3) * 16);
                else
                    temp += controls[3] * (ulong)offset;
                temp += controls[4] * (ulong)((bytes[offset] + 4) * 4);
                // The ulong products can exceed 32 bits, and only the low 32 are kept.
                temp = temp & 0xFFFFFFFF;

                // 2) calulate max verify code for IR
                controls[0] = (uint)(controls[0] ^ temp);

                offset += 4;
            } while (offset < length);

            return controls[0];
        }

        /// <summary>
        /// Creating and disposing a ModbusTransport makes the runtime load the assembly that
        /// defines it; the block does nothing else with the instance.
        /// </summary>
        public static void ForceModbusLoad()
        {
            using (var tran = new ModbusTransport())
            {

            }
        }
    }
}
