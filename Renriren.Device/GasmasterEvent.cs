/*
 * Wraps one raw event record and decodes its fields from the byte array each time a property is
 * read. It also builds a comma-separated byte string for database storage, with the timestamp
 * recomputed from the supplied base time.
 */
using System;
using System.Linq;

namespace Renriren.Device
{
    public class GasmasterEvent
    {
        public byte[] Raw { get; set; }
        public DateTime BaseTime { get; set; }
        /// <summary>
        /// The first four bytes are seconds after BaseTime; a Time of 3600 puts CorrectedTime one
        /// hour after BaseTime.
        /// </summary>
        public UInt32 Time { get { return AppGlobals.UInt32FromBytes(Raw, 0); } }
        public DateTime CorrectedTime { get { return BaseTime.AddSeconds(Time); } }
        public GasmasterEnums.GasmasterEventID EventID { get { return (GasmasterEnums.GasmasterEventID)Raw[4]; } }
        public GasmasterEnums.GasmasterEventChannel EventData { get { return (GasmasterEnums.GasmasterEventChannel)Raw[5]; } }
        /// <summary>
        /// DataUInt32 and DataFloat read the same bytes 6 to 9 as two views.
        /// </summary>
        public UInt32 DataUInt32 { get { return AppGlobals.UInt32FromBytes(Raw, 6); } }
        public float DataFloat { get { return AppGlobals.FloatFromBytes(Raw, 6); } }

        public GasmasterEvent(byte[] bytes, DateTime bTime)
        {
            Raw = bytes;
            BaseTime = bTime;
        }

        public String GetDBString()
        {
            var aRet = new Byte[10];
            var tmp = new Byte[4];
            AppGlobals.AddUInt32ToArray(ref tmp, 0, Convert.ToUInt32(AppGlobals.CalcSecs(CorrectedTime)), false);
            for (var i = 0; i <= 3; i++)
            {
                // Swaps the bytes within each 16-bit pair: a tmp of [A,B,C,D] becomes [B,A,D,C].
                aRet[i] = tmp[i % 2 == 0 ? i + 1 : i - 1];
            }
            for (var i = 4; i <= 9; i++)
            {
                aRet[i] = Raw[i];
            }
            // Each byte is written as a decimal number between the commas.
            return String.Join(",", aRet);
        }

    }
}
