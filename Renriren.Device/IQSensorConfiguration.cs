/*
 * Holds an IQ sensor's production and trace data and moves it to and from the device.
 * WriteToDevice sends a 0, 1 header to 2200, then either the 96-byte production block to 2300 or
 * the 32-byte PCB trace to 2348. It then waits for a CRC at 2204, writes it to 2202 and writes 2
 * to 2201. ReadFromDevice reads one 144-byte block from 2300 that also holds the PCB and
 * programming trace text.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace Renriren.Device
{
    public partial class IQSensor
    {
        public class ConfigurationData : Fixed.ConfigurationData
        {
            #region Public Properties
            public String SerialNumber { get; set; } = ""; //Size [16]

            /// <summary>
            /// Held as the seconds value AppGlobals.CalcSecs gives for a fixed default date, and
            /// sent to the device as a signed 32-bit value.
            /// </summary>
            public int DateOfManufacture { get; set; } = Convert.ToInt32(AppGlobals.CalcSecs(new DateTime(2014, 1, 1)));

            public String SensorSerialNumber { get; set; } = ""; //Size [16]

            public String InstrumentPartCode { get; set; } = ""; //Size [36]

            public String CertificationCode { get; set; } = ""; //Size [8]

            public String IncrementingSerialNumber { get; set; } = ""; //Size [16]

            public String PCBTraceNumber { get; set; } = ""; //Size [32]

            public String ProgrammingTraceNumber { get; set; } = ""; //Size [16]

            /// <summary>
            /// Set by WriteToDevice from 2204 and written back to 2202; ReadFromDevice leaves it
            /// unchanged.
            /// </summary>
            public ushort ProdCRC { get; set; }

            #endregion
            #region Public Constants
            /// <summary>
            /// Header is an alias of Production, both 0; Config is 1 and PCBTrace is 2.
            /// WriteToDevice acts only on Production and PCBTrace.
            /// </summary>
            public enum SectionID { Production, Config, PCBTrace, Header = Production }
            #endregion
            #region Public Methods

            #region Init Methods
            public ConfigurationData(Device par) : base(par)
            {
            }
            #endregion

            #region Database Writing/Reading Methods
            /// <summary>
            /// A null list writes production data, as does any list holding Production, even if
            /// PCBTrace is also there. The PCB trace alone is written only when PCBTrace is listed
            /// without Production. A list with neither writes nothing and returns true, though the
            /// progress message is still reported.
            /// </summary>
            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                if (thread != null)
                {
                    thread.ReportProgress(0, "WritingProductionData");
                }

                if ((sections == null) || sections.Contains((int)SectionID.Production) || sections.Contains((int)SectionID.PCBTrace))
                {
                    byte[] bytes = new byte[4];

                    AppGlobals.AddUInt16ToArray(ref bytes, 0, 0, false);
                    AppGlobals.AddUInt16ToArray(ref bytes, 2, 1, false);
                    if (Write(2200, bytes) == false)
                    {
                        return false;
                    }
                    if ((sections == null) || sections.Contains((int)SectionID.Production))
                    {
                        bytes = new byte[96];
                        AppGlobals.AddStringToArray(ref bytes, 0, SerialNumber, false);
                        AppGlobals.AddInt32ToArray(ref bytes, 16, DateOfManufacture, false);
                        AppGlobals.AddStringToArray(ref bytes, 20, SensorSerialNumber, false);
                        AppGlobals.AddStringToArray(ref bytes, 36, InstrumentPartCode, false);
                        AppGlobals.AddStringToArray(ref bytes, 72, CertificationCode, false);
                        AppGlobals.AddStringToArray(ref bytes, 80, IncrementingSerialNumber, false);

                        if (Write(2300, bytes) == false)
                        {
                            return false;
                        }
                    }
                    else if(sections.Contains((int)SectionID.PCBTrace))
                    {
                        bytes = new byte[32];
                        AppGlobals.AddStringToArray(ref bytes, 0, PCBTraceNumber, false);

                        if (Write(2348, bytes) == false)
                        {
                            return false;
                        }
                    }

                    // Retries 2204 every 50 ms for as long as 2203 reads 1, with no retry limit.
                    // Any other value at 2203, or a failed read of it, ends the write with false.
                    while (Read(2204, 1) == false)
                    {
                        if (Read(2203, 1) == false)
                        {
                            return false;
                        }
                        if (AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0) != 1)
                        {
                            return false;
                        }
                        System.Threading.Thread.Sleep(50);
                    }

                    // MBComms.ResultBytes now holds the successful 2204 read, which becomes
                    // ProdCRC.
                    ProdCRC = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
                    bytes = new byte[2];
                    AppGlobals.AddUInt16ToArray(ref bytes, 0, ProdCRC, false);
                    if (Write(2202, bytes) == false)
                    {
                        return false;
                    }

                    bytes = new byte[2];
                    AppGlobals.AddUInt16ToArray(ref bytes, 0, 2, false);

                    if (Write(2201, bytes) == false)
                    {
                        return false;
                    }
                }
               
                return true;
            }

            /// <summary>
            /// Reads 72 registers, 144 bytes, at once. The PCB trace at byte 96 and the programming
            /// trace at byte 128 lie beyond the 96 bytes the production write sends.
            /// </summary>
            public override bool ReadFromDevice()
            {
                byte[] bytes = null;
                
                if (Read(2300, 72) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                SerialNumber = AppGlobals.StringFromBytes(bytes, 0, 16, true);
                DateOfManufacture = AppGlobals.Int32FromBytes(bytes, 16, true);
                SensorSerialNumber = AppGlobals.StringFromBytes(bytes, 20, 16, true);
                InstrumentPartCode = AppGlobals.StringFromBytes(bytes, 36, 36, true);
                CertificationCode = AppGlobals.StringFromBytes(bytes, 72, 8, true);
                IncrementingSerialNumber = AppGlobals.StringFromBytes(bytes, 80, 16, true);
                PCBTraceNumber = AppGlobals.StringFromBytes(bytes, 96, 32, true);
                ProgrammingTraceNumber = AppGlobals.StringFromBytes(bytes, 128, 16, true);

                return true;
            }
            #endregion
            #endregion
        }
    }
}
