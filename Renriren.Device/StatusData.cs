/*
 * Describes a single status flag as a zero-based bit index paired with the status word it sits in,
 * and derives a one-based position and a hex mask string from the bit. Both fields are set once in
 * the constructor and exposed read-only. The nested enum names each status word by instrument
 * family, followed by a second set of names that reuse those same values.
 */
using System;

namespace Renriren.Device
{
    /// <summary>
    /// Describes one status flag: its zero-based bit index and the status word it belongs to.
    /// </summary>
    public class StatusData
    {
        /// <summary>
        /// Members up to Tetra_Channel_4 are numbered from 0 in declaration order. Each later name
        /// is assigned a member of that first block, so it carries the same number; e.g. Log and
        /// IQ_InstrumentStatus are both 1. Because values are shared, a switch cannot list both
        /// names of one pair as cases, and ToString on such a value may give either name.
        /// </summary>
        public enum StatusCategory
        {
            /// <summary>
            /// Value 0, which is also what an unassigned field of this type holds.
            /// </summary>
            None,
            IQ_InstrumentStatus,
            IQ_Alarm1State,
            IQ_Alarm2State,
            IQ_Aggregated1,
            IQ_Aggregated2,
            IQ_Main1,
            IQ_Main2,
            IQ_Sensor1,
            IQ_Sensor2,
            IQ_Display1,
            IQ_Display2,
            IQ_PositiveSafety,
            IRmax_Host,
            IRmax_iModule1,
            IRmax_iModule2,
            IQSensor_General,
            IQSensor_1,
            IQSensor_2,
            IQSensor_PositiveSafety,
            IQDisplay_1,
            IQDisplay_2,
            Harmony_PositiveSafety,
            Harmony_Fault1,
            Harmony_Fault2,
            Harmony_Fault3,
            Harmony_Fault4,
            Harmony_ChannelStatus1,
            Harmony_ChannelStatus2,
            Harmony_ChannelStatus3,
            Harmony_ChannelStatus4,
            Harmony_ChannelStatus5,
            GasMon_Alarm,
            GasMon_CardFault,
            GasMon_ChannelFault,
            GasMon_ChannelInhibit,
            Vortex_System,
            Vortex_Channel1,
            Vortex_Channel2,
            Vortex_Channel3,
            Vortex_Channel4,
            Vortex_Channel5,
            Vortex_Channel6,
            Vortex_Channel7,
            Vortex_Channel8,
            Vortex_Channel9,
            Vortex_Channel10,
            Vortex_Channel11,
            Vortex_Channel12,
            Gasmaster_SystemFault1,
            Gasmaster_SystemFault2,
            Gasmaster_SystemWarning1,
            Gasmaster_SystemWarning2,
            Gasmaster_Alarm,
            Tetra_Status_1,
            Tetra_Status_2,
            Tetra_Channel_1,
            Tetra_Channel_2,
            Tetra_Channel_3,
            Tetra_Channel_4,
            /// <summary>
            /// The aliases refer to the first block by name, so inserting a member there renumbers
            /// that member and its aliases together. Not every member has an alias; IQDisplay_1,
            /// IQDisplay_2 and the Harmony_ChannelStatus members have none.
            /// </summary>
            Log = IQ_InstrumentStatus,
            Event = IQ_Alarm1State,
            Status = IQ_Alarm2State,
            AggregatedStatus1 = IQ_Aggregated1,
            AggregatedStatus2 = IQ_Aggregated2,
            MainStatus1 = IQ_Main1,
            MainStatus2 = IQ_Main2,
            SensorStatus1 = IQ_Sensor1,
            SensorStatus2 = IQ_Sensor2,
            DisplayStatus1 = IQ_Display1,
            DisplayStatus2 = IQ_Display2,
            IQPositiveSafety = IQ_PositiveSafety,
            IRHostStatus = IRmax_Host,
            MetrioSensorStatus = IRmax_iModule1,
            MetrioDeviceStatus = IRmax_iModule2,
            AlarmStates = IQSensor_General,
            HarmonySensorStatus = IQSensor_1,
            DMetrio = IQSensor_2,
            IRPositiveSafety = IQSensor_PositiveSafety,
            HarmonyPositiveSafety = Harmony_PositiveSafety,
            HarmonyFaultStatusPart1 = Harmony_Fault1,
            HarmonyFaultStatusPart2 = Harmony_Fault2,
            HarmonyFaultStatusPart3 = Harmony_Fault3,
            HarmonyFaultStatusPart4 = Harmony_Fault4,
            IRCAlarmStates = GasMon_Alarm,
            /// <summary>
            /// Unlike their neighbours, these two cross the order of the first block: the fault
            /// alias maps to GasMon_ChannelFault (34) and the card alias maps to GasMon_CardFault
            /// (33).
            /// </summary>
            IRCFaultStates = GasMon_ChannelFault,
            IRCCardFaultStates = GasMon_CardFault,
            IRCInhibitStates = GasMon_ChannelInhibit,
            SystemStatus = Vortex_System,
            ChannelStatus1 = Vortex_Channel1,
            ChannelStatus2 = Vortex_Channel2,
            ChannelStatus3 = Vortex_Channel3,
            ChannelStatus4 = Vortex_Channel4,
            ChannelStatus5 = Vortex_Channel5,
            ChannelStatus6 = Vortex_Channel6,
            ChannelStatus7 = Vortex_Channel7,
            ChannelStatus8 = Vortex_Channel8,
            ChannelStatus9 = Vortex_Channel9,
            ChannelStatus10 = Vortex_Channel10,
            ChannelStatus11 = Vortex_Channel11,
            ChannelStatus12 = Vortex_Channel12,
            GasmasterFaultStatus1 = Gasmaster_SystemFault1,
            GasmasterFaultStatus2 = Gasmaster_SystemFault2,
            GasmasterWarningStatus1 = Gasmaster_SystemWarning1,
            GasmasterWarningStatus2 = Gasmaster_SystemWarning2,
            GasmasterAlarmStatus = Gasmaster_Alarm,
            TetraStatus1 = Tetra_Status_1,
            TetraStatus2 = Tetra_Status_2,
            TetraChannelStatus1 = Tetra_Channel_1,
            TetraChannelStatus2 = Tetra_Channel_2,
            TetraChannelStatus3 = Tetra_Channel_3,
            TetraChannelStatus4 = Tetra_Channel_4,
        }
        /// <summary>
        /// Zero-based index, so BitPosition reports it plus one; e.g. Bit 0 is position 1 with mask
        /// 0x0001.
        /// </summary>
        public readonly int Bit;
        public readonly StatusCategory Category;
        //Property
        public int BitPosition { get { return Bit + 1; } }
        
        /// <summary>
        /// Mask with only this bit set, at least four hex digits; e.g. bit 5 gives "0x0020". Bits
        /// above 31 overflow UInt32 and throw.
        /// </summary>
        public string HexRepresentation { get { return "0x" + Convert.ToUInt32(Math.Pow(2, Bit)).ToString("X4"); } }


        /// <summary>
        /// Both values are stored without checks. A negative bit gives a fractional power of two
        /// that Convert.ToUInt32 rounds to 0, so HexRepresentation reads 0x0000; e.g. bit -1 gives
        /// 0.5, which rounds to even, 0.
        /// </summary>
        public StatusData(int b, StatusCategory c)
        {
            this.Bit = b;
            this.Category = c;
        }
    }
}
