/*
 * Checks the AppGlobals helpers: the Modbus CRC, the register writers and readers, the clamped
 * seconds count, and FuelData's round trip through a database row and its byte record. OnTheWire
 * swaps each byte pair, so data laid out by the writers is in the order the readers take from the
 * wire.
 */
using System;
using System.Data;
using Renriren.Device;
using Xunit;

namespace Device.Tests
{
    public class AppGlobalsTests
    {
        /// <summary>
        /// Swaps in place and returns the same array; the length must be even, or the last i + 1
        /// would index past the end.
        /// </summary>
        private static byte[] OnTheWire(byte[] bytes)
        {
            for (int i = 0; i < bytes.Length; i += 2)
            {
                byte b = bytes[i]; bytes[i] = bytes[i + 1]; bytes[i + 1] = b;
            }
            return bytes;
        }

        [Fact]
        public void CrcOfAReadRequestMatchesTheModbusCheckBytes()
        {
            // 01 03 00 00 00 0A is sent with CRC C5 CD (low byte first on the wire).
            ushort crc = AppGlobals.GetCRC(new byte[] { 0x01, 0x03, 0x00, 0x00, 0x00, 0x0A });
            Assert.Equal(0xCDC5, crc);
        }

        [Fact]
        public void RegisterValuesReadBackWhatTheWritersLayOut()
        {
            // The writers lay each register low byte first; the wire (and so the readers) has it
            // high byte first: swap each pair between the two.
            byte[] bytes = new byte[12];
            AppGlobals.AddUInt16ToArray(ref bytes, 0, 0x1234);
            AppGlobals.AddInt32ToArray(ref bytes, 2, -123456);
            AppGlobals.AddFloatToArray(ref bytes, 6, 20.5f);
            AppGlobals.AddStringToArray(ref bytes, 10, "AB");
            bytes = OnTheWire(bytes);
            Assert.Equal(0x1234, AppGlobals.UInt16FromBytes(bytes, 0));
            Assert.Equal(-123456, AppGlobals.Int32FromBytes(bytes, 2));
            Assert.Equal(20.5f, AppGlobals.FloatFromBytes(bytes, 6));
            Assert.Equal("AB", AppGlobals.StringFromBytes(bytes, 10, 2));
        }

        [Fact]
        public void DatesBeforeTheEpochOrPast2038AreClamped()
        {
            // Below 1970 the count clamps to 0 and past 2038 to int.MaxValue; 2020 lies inside
            // that range, so CalcSecs then CalcDate gives back the same midnight.
            Assert.Equal(0, AppGlobals.CalcSecs(new DateTime(1960, 1, 1)));
            Assert.Equal(int.MaxValue, AppGlobals.CalcSecs(new DateTime(2100, 1, 1)));
            Assert.Equal(new DateTime(2020, 1, 1), AppGlobals.CalcDate(AppGlobals.CalcSecs(new DateTime(2020, 1, 1))));
        }

        [Fact]
        public void FuelDataIsReadFromADatabaseRow()
        {
            var table = new DataTable();
            table.Columns.Add("ID", typeof(int));
            table.Columns.Add("Name", typeof(string));
            for (int i = 0; i <= 7; i++) table.Columns.Add("Constant" + i, typeof(float));
            table.Columns.Add("Category", typeof(int));
            var row = table.NewRow();
            row["ID"] = 3; row["Name"] = "Natural Gas"; row["Category"] = 1;
            // Constant i holds i * 1.5, so Constant7 is 7 * 1.5 = 10.5, the value checked below.
            for (int i = 0; i <= 7; i++) row["Constant" + i] = i * 1.5f;
            var fuel = new FuelData(row);
            Assert.Equal(3, fuel.ID);
            Assert.Equal("Natural Gas", fuel.Name);
            Assert.Equal(10.5f, fuel.get_Constants(7));
            // The same fuel survives the 52-byte record the instrument holds.
            var back = new FuelData(OnTheWire(fuel.ToBytes()));
            Assert.Equal(fuel.Name, back.Name);
            Assert.Equal(fuel.get_Constants(7), back.get_Constants(7));
        }
    }
}
