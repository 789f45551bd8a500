/*
 * Fills the IQ sensor's live readings from Modbus registers. ReadFromDevice reads a 20-register
 * block from 999 and a 50-register block from 2400 and decodes each field at a fixed byte offset
 * into base and local properties. It stops with false at the first failed read, so fields not yet
 * reached keep their earlier values. GetIRLearnData reads the learn points into the nested
 * IRLearnData holder, then chains to GetIRSignalRefData, so its result is that second read's
 * result.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace Renriren.Device
{
    public partial class IQSensor
    {
        public class OperationalData : Fixed.OperationalData
        {
            #region Public Properties

            /// <summary>
            /// Decoded from byte 14 of the 999 block, which is register 1006 (999 + 14 / 2).
            /// </summary>
            public ushort Status { get; set; }

            /// <summary>
            /// A non-zero value makes GetNotifications add a PositiveSafety notification.
            /// </summary>
            public UInt32 PositiveSafety { get; set; }

            public float OriginalGain { get; set; }

            public UInt32 ClearAirRefLevel { get; set; }

            public short GasZeroCalData { get; set; }

            public float GasGainCalData { get; set; }

            public float GasAtZero { get; set; }

            public short MOSHeaterV { get; set; }

            public short MOSHeaterI { get; set; }

            public short PellRefmV { get; set; }

            public override string TableName
            {
                get
                {
                    return "IQOperational";
                }
            }

            /// <summary>
            /// Created with the object so GetIRLearnData can fill it without a null check.
            /// </summary>
            public IRLearnData IRLearn { get; set; } = new IRLearnData();
            #endregion
            #region Public Methods

            #region Init Methods
            public OperationalData(Device par)
                : base(par)
            {
            }
            #endregion
            #region Database Writing/Reading Methods
            /// <summary>
            /// Operational data is live-only: database and device writes are refused and database
            /// reads return false.
            /// </summary>
            public override bool WriteToDatabase(bool insert = false)
            {
                return false;
            }

            public override bool ReadFromDatabase()
            {
                return false;
            }

            public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
            {
                return false;
            }

            public override bool ReadFromDevice()
            {
                byte[] bytes = null;

                // Starts at register 999, one before the main block; the offsets below depend on
                // that base.
                if (Read(999, 20) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                // Offsets are bytes, two per register: byte 0 is register 999 and Value at byte 16
                // is register 1007. Bytes 24 to 31 are not decoded.
                RawGasAvg = AppGlobals.Int16FromBytes(bytes, 0);
                RawGas = AppGlobals.Int16FromBytes(bytes, 2);
                WarmupCountdown = AppGlobals.UInt16FromBytes(bytes, 4);
                // Each of Status1 and Status2 spans two registers; any set bit in either makes
                // GetOverallStatus report Fault.
                Status1 = AppGlobals.UInt32FromBytes(bytes, 6);
                Status2 = AppGlobals.UInt32FromBytes(bytes, 10);
                Status = AppGlobals.UInt16FromBytes(bytes, 14);
                Value = AppGlobals.FloatFromBytes(bytes, 16);
                MaxValue = AppGlobals.FloatFromBytes(bytes, 20);
                Obscuration = AppGlobals.FloatFromBytes(bytes, 32);
                // Temperature and voltages are sent in tenths; for example a raw 235 gives 23.5.
                Temperature = AppGlobals.Int16FromBytes(bytes, 36) / 10f;
                // Only 16 bits are read into this 32-bit property.
                PositiveSafety = AppGlobals.UInt16FromBytes(bytes, 38);

                // Runs only after the first block succeeds; if it fails, the first block's fields
                // are already updated while supply, gain and heater fields keep their old values.
                if (Read(2400, 50) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                // Byte 0, register 2400, is skipped; supply is register 2401, so a raw 240 gives
                // 24.0.
                SupplyVoltage = AppGlobals.Int16FromBytes(bytes, 2) / 10f;
                ProcessorVcc = AppGlobals.Int16FromBytes(bytes, 4) / 10f;
                // 50 registers give 100 bytes, so PellRefmV at byte 98 is the last word, register
                // 2449; OriginalGain at byte 76 is register 2438.
                OriginalGain = AppGlobals.FloatFromBytes(bytes, 76);
                ClearAirRefLevel = AppGlobals.UInt32FromBytes(bytes, 80);
                GasZeroCalData = AppGlobals.Int16FromBytes(bytes, 84);
                GasGainCalData = AppGlobals.FloatFromBytes(bytes, 86);
                GasAtZero = AppGlobals.FloatFromBytes(bytes, 90);
                MOSHeaterV = AppGlobals.Int16FromBytes(bytes, 94);
                MOSHeaterI = AppGlobals.Int16FromBytes(bytes, 96);
                PellRefmV = AppGlobals.Int16FromBytes(bytes, 98);

                return true;
            }

            /// <summary>
            /// Reads six temperature and ADC pairs, with temperatures in tenths, then the signal
            /// and reference results; fails when either read fails.
            /// </summary>
            public bool GetIRLearnData()
            {
                byte[] bytes = null;

                if (Read(2500, 16) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;
                // Bytes 2 and 3, register 2501, are skipped; that is the IR learn state register
                // that GetProcessState reads.
                IRLearn.NumberOfPoints = AppGlobals.Int16FromBytes(bytes, 0);
                IRLearn.Status = AppGlobals.UInt16FromBytes(bytes, 4);
                IRLearn.CompensationApplied = AppGlobals.Int16FromBytes(bytes, 6);
                // Each point is a temperature then an ADC word, four bytes per pair from byte 8;
                // point n's temperature is at 8 + 4n, so point 5 is at byte 28.
                IRLearn.set_PointTemperature(0, AppGlobals.Int16FromBytes(bytes, 8) / 10f);
                IRLearn.set_PointADC(0, AppGlobals.Int16FromBytes(bytes, 10));
                IRLearn.set_PointTemperature(1, AppGlobals.Int16FromBytes(bytes, 12) / 10f);
                IRLearn.set_PointADC(1, AppGlobals.Int16FromBytes(bytes, 14));
                IRLearn.set_PointTemperature(2, AppGlobals.Int16FromBytes(bytes, 16) / 10f);
                IRLearn.set_PointADC(2, AppGlobals.Int16FromBytes(bytes, 18));
                IRLearn.set_PointTemperature(3, AppGlobals.Int16FromBytes(bytes, 20) / 10f);
                IRLearn.set_PointADC(3, AppGlobals.Int16FromBytes(bytes, 22));
                IRLearn.set_PointTemperature(4, AppGlobals.Int16FromBytes(bytes, 24) / 10f);
                IRLearn.set_PointADC(4, AppGlobals.Int16FromBytes(bytes, 26));
                IRLearn.set_PointTemperature(5, AppGlobals.Int16FromBytes(bytes, 28) / 10f);
                IRLearn.set_PointADC(5, AppGlobals.Int16FromBytes(bytes, 30));

                // Point data stored above stays updated even if this second read fails.
                return GetIRSignalRefData();
            }

            public bool GetIRSignalRefData()
            {
                byte[] bytes = null;
                if (Read(2438, 10) == false)
                {
                    return false;
                }
                bytes = MBComms.ResultBytes;

                // RefDFTResult at byte 16 is register 2446; bytes 4 to 15 and 18 onward are not
                // decoded.
                IRLearn.SignalDFTResult = AppGlobals.Int32FromBytes(bytes, 0, true);
                IRLearn.RefDFTResult = AppGlobals.Int16FromBytes(bytes, 16);

                return true;
            }
            #endregion
            #endregion

            #region Public Classes
            /// <summary>
            /// Holds six points; indices outside 0 to 5 throw from the array.
            /// </summary>
            public class IRLearnData
            {
                public Int16 NumberOfPoints { get; set; }

                public UInt16 Status { get; set; }

                public Int16 CompensationApplied { get; set; }

                /// <summary>
                /// The int overload; an Int16 argument binds to the Int16 overload below instead,
                /// and both read the same array.
                /// </summary>
                public float get_PointTemperature(int index)
                {
                    return _PointTemperature[index];
                }

                public void set_PointTemperature(int index, float value)
                {
                    _PointTemperature[index] = value;
                }

                public Int16 get_PointADC(int index)
                {
                    return _PointADC[index];
                }

                public void set_PointADC(int index, Int16 value)
                {
                    _PointADC[index] = value;
                }

                public int SignalDFTResult { get; set; }

                public int RefDFTResult { get; set; }
                #region Public Methods

                public float get_PointTemperature(Int16 Point)
                {
                    return _PointTemperature[Point];
                }

                public Int16 get_PointADC(Int16 Point)
                {
                    return _PointADC[Point];
                }
                #endregion
                #region Private Variables
                /// <summary>
                /// Fixed at six, matching the six pairs GetIRLearnData decodes; NumberOfPoints is
                /// stored separately and does not resize these arrays.
                /// </summary>
                private float[] _PointTemperature = new float[6];
                private Int16[] _PointADC = new Int16[6];
                #endregion
            }
            #endregion
        }
    }
}
