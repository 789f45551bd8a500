/*
 * Nests enums for Gasmaster relays, system and unit types, events, channels, power, serial stop
 * bits, warnings and faults inside a static class, so they are referenced as
 * GasmasterEnums.GasmasterChannelType and so on. Every member has an explicit value. Two kinds of
 * numbering appear. GasmasterChannelStatus and GasmasterStatus use single-bit masks that can be
 * OR-ed into one integer. The warning and fault lists use ordinal positions 0 to 31, split across
 * paired enums where numbering restarts at 0 in the second of each pair.
 */
using System;
using System.Runtime.CompilerServices;

namespace Renriren.Device
{
    /// <summary>
    /// All Enumerations and Assignable Unique Values for Gasmaster II/III are located here.
    /// This Class is designed to reduce the size of file Gasmaster.cs and to improve it's readability.
    /// </summary>
    public static class GasmasterEnums
    {

        #region Gasmaster Unique Enumerations

        /// <summary>
        /// Values 0 to 2 are written out, so they stay fixed if members are reordered.
        /// </summary>
        public enum GasmasterRelayType
        {
            /// <summary>
            /// Non Latching Relay
            /// </summary>
            NonLatching = 0,

            /// <summary>
            /// Latching Relay
            /// </summary>
            Latching = 1,

            /// <summary>
            /// Acceptable Latching Relay
            /// </summary>
            LatchingAcceptable = 2
        }

        /// <summary>
        /// Multiple-plate is 0 and therefore the default; single-plate is 1.
        /// </summary>
        public enum GasmasterSystemType
        {
            /// <summary>
            /// Standard Enclosure - Multiple Plate
            /// </summary>
            StandardEnclosureMultiple = 0,

            /// <summary>
            /// Standard Enclosure - Single plate
            /// </summary>
            StandardEnclosureSingle = 1
        }

        /// <summary>
        /// Unit codes 0 to 5 with None at 0, so a zero-initialised field reads as no unit.
        /// </summary>
        public enum GasmasterUnitType
        {
            None = 0,
            UnitPercentLEL = 1,
            UnitPPM = 2,
            PPB = 3,
            UnitPercentVol = 4,
            Fire = 5
        }

        /// <summary>
        /// Codes 0x0 to 0x10 are contiguous; ServiceEvent and EOL jump to 0xFE and 0xFF, leaving
        /// 0x11 to 0xFD unassigned.
        /// </summary>
        public enum GasmasterEventID
        {
            None = 0,
            AlarmLowEntered = 1,
            AlarmLowExited = 2,
            AlarmHighEntered = 3,
            AlarmHighExited = 4,
            DetectorOnline = 5,
            AcceptReset = 6,
            WarningSet = 7,
            WarningCleared = 8,
            PowerStatusChange = 9,
            PowerLevel = 0xA,
            FaultSet = 0xB,
            FaultCleared = 0xC,
            ConfigChange = 0xD,
            NVMRepaired = 0xE,
            PellistorOff = 0xF,
            PellistorRewarm = 0x10,
            ServiceEvent = 0xFE,
            EOL = 0xFF,
        }

        /// <summary>
        /// Channels 1 to 4 take values 0 to 3, one below their names; System takes 0xFF, outside
        /// that range.
        /// </summary>
        public enum GasmasterEventChannel
        {
            Channel1 = 0x0,
            Channel2 = 0x1,
            Channel3 = 0x2,
            Channel4 = 0x3,
            System = 0xFF,
        }

        /// <summary>
        /// Values 0 to 4; MainsOK is 0 and therefore the default for an unset field.
        /// </summary>
        public enum GasmasterEventPower
        {
            MainsOK = 0,
            MainsFail = 1,
            MainsFailAccepted = 2,
            BatteryLow = 3,
            BatteryCutOff = 4

        }

        /// <summary>
        /// These values do not line up with System.IO.Ports.StopBits, where One is 1 and Two is 2.
        /// Casting one type to the other would turn TwoStopBits (0) into StopBits.None.
        /// </summary>
        public enum GasmasterStopBits
        {
            TwoStopBits = 0,
            OneStopBit = 1
        }

        /// <summary>
        /// Disabled is 0 and the default; source and sink forms of the same input sit at adjacent
        /// values, 1/2 and 3/4.
        /// </summary>
        public enum GasmasterChannelType
        {
            Disabled = 0,
            Detector4To20Source = 1,
            Detector4To20Sink = 2,
            Fire4To20Source = 3,
            Fire4To20Sink = 4,
            ConvFire = 5,
            ESU4To20Sink = 6,
            Pellistor = 7,
        }

        /// <summary>
        /// Each member is a distinct bit from 0x01 to 0x20, so several can be set in one value.
        /// Alarm1 together with Fault gives 0x21, and (value &amp; Fault) != 0 tests for Fault. The
        /// type has no Flags attribute, so ToString on a combined value prints the number rather
        /// than the names.
        /// </summary>
        public enum GasmasterChannelStatus
        {
            Alarm1 = 0x01,
            Alarm2 = 0x02,
            Undefined = 0x04,
            Inhibit = 0x08,
            LowInterpretWarning = 0x10,
            Fault = 0x20
        }

        /// <summary>
        /// Rising is 0 and so the default direction.
        /// </summary>
        public enum GasmasterChannelDirection
        {
            Rising = 0,
            Falling = 1
        }

        public enum GasmasterRelayEnergisation
        {
            DeEnergised = 0,
            Energised = 1,
        }

        /// <summary>
        /// Values 0 to 2; AsFault is 0 and so the default interpretation.
        /// </summary>
        public enum GasmasterChannelFaultInterpret
        {
            AsFault = 0,
            AsWarning = 1,
            AsInhibit = 2
        }

        public enum GasmasterChannelZFS
        {
            NoZFS = 0,
            ApplyZFS = 1,
        }

        /// <summary>
        /// FailAsWarning is 0, so an unset field treats mains failure as a warning.
        /// </summary>
        public enum GasmasterMainsFailType
        {
            FailAsWarning = 0,
            FailAsFault = 1
        }

        /// <summary>
        /// Bits 0x0001 to 0x0010, combinable in the same way as GasmasterChannelStatus; SystemFault
        /// with InAlarm gives 0x0011.
        /// </summary>
        public enum GasmasterStatus
        {
            SystemFault = 0x0001,
            GlobalInhibit = 0x0002,
            Warning = 0x0004,
            PowerFail = 0x0008,
            InAlarm = 0x0010
        }

        /// <summary>
        /// Thirty-two ordinals, 0 to 31. Unlike GasmasterStatus these are not masks, so 1 &lt;&lt;
        /// value is needed to turn one into a bit; for example, Channel1Inhibited (10) gives 0x400.
        /// </summary>
        public enum GasmasterWarning1
        {
            SupervisorMode = 0,
            GlobalInhibitActive = 1,
            TestingAVAlarm = 2,
            ServiceCalibrationDue = 3,
            CommonAlarmLowRelayForced = 4,
            CommonAlarmHighRelayForced = 5,
            CommonFaultRelayForced = 6,
            Detector1Stabilising = 7,
            Detector1InputLow = 8,
            Detector1InitiatedInhibit = 9,
            Channel1Inhibited = 10,
            Channel1InputSimulated = 11,
            Channel1OutputForced = 12,
            Channel1AlarmLowRelayForced = 13,
            Channel1AlarmHighRelayForced = 14,
            Detector2Stabilising = 15,
            Detector2InputLow = 16,
            Detector2InitiatedInhibit = 17,
            Channel2Inhibited = 18,
            Channel2InputSimulated = 19,
            Channel2OutputForced = 20,
            Channel2AlarmLowRelayForced = 21,
            Channel2AlarmHighRelayForced = 22,
            Detector3Stabilising = 23,
            Detector3InputLow = 24,
            Detector3InitiatedInhibit = 25,
            Channel3Inhibited = 26,
            Channel3InputSimulated = 27,
            Channel3OutputForced = 28,
            Channel3AlarmLowRelayForced = 29,
            Channel3AlarmHighRelayForced = 30,
            Detector4Stabilising = 31
        }

        /// <summary>
        /// Numbering restarts at 0 for the entries after Warning1's 31, so Detector4InputLow here
        /// shares the value 0 with SupervisorMode there.
        /// </summary>
        public enum GasmasterWarning2
        {
            Detector4InputLow = 0,
            Detector4InitiatedInhibit = 1,
            Channel4Inhibited = 2,
            Channel4InputSimulated = 3,
            Channel4OutputForced = 4,
            Channel4AlarmLowRelayForced = 5,
            Channel4AlarmHighRelayForced = 6,
            Channel1PellistorSaver = 7,
            Channel2PellistorSaver = 8,
            Channel3PellistorSaver = 9,
            Channel4PellistorSaver = 10
        }

        /// <summary>
        /// Ordinals 0 to 31, as in GasmasterWarning1. Channel1Underrange takes the last slot, 31,
        /// and the other channels' underrange entries continue in GasmasterFault2.
        /// </summary>
        public enum GasmasterFault1
        {
            MeasurementFailureADCZeroSignal = 0,
            MesaurementFailureADCSpanSignal = 1,
            BatteryFlatShuttingDown = 2,
            BatterLow = 3,
            RelayPowerSupplyFail = 4,
            MainSupplyFail = 5,
            NVMHardwareFail = 6,
            NVMInvalidAtPowerup = 7,
            CommonAlarmLowRelayOpenCircuit = 8,
            CommonAlarmHighRelayOpenCircuit = 9,
            CommonFaultRelayOpenCircuit = 10,
            Channel1AlarmLowRelayOpenCircuit = 11,
            Channel1AlarmHighRelayOpenCircuit = 12,
            Channel2AlarmLowRelayOpenCircuit = 13,
            Channel2AlarmHighRelayOpenCircuit = 14,
            Channel3AlarmLowRelayOpenCircuit = 15,
            Channel3AlarmHighRelayOpenCircuit = 16,
            Channel4AlarmLowRelayOpenCircuit = 17,
            Channel4AlarmHighRelayOpenCircuit = 18,
            Channel1ESUFanStalled = 19,
            Channel2ESUFanStalled = 20,
            Channel3ESUFanStalled = 21,
            Channel4ESUFanStalled = 22,
            Channel1ESUFanSlow = 23,
            Channel2ESUFanSlow = 24,
            Channel3ESUFanSlow = 25,
            Channel4ESUFanSlow = 26,
            Channel1Overrange = 27,
            Channel2Overrange = 28,
            Channel3Overrange = 29,
            Channel4Overrange = 30,
            Channel1Underrange = 31
        }

        /// <summary>
        /// Numbering restarts at 0, so Channel2Underrange shares its number with
        /// MeasurementFailureADCZeroSignal in GasmasterFault1.
        /// </summary>
        public enum GasmasterFault2
        {
            Channel2Underrange = 0,
            Channel3Underrange = 1,
            Channel4Underrange = 2
        }

        /// <summary>
        /// Annunciated is 0 and so the default.
        /// </summary>
        public enum GasmasterAlarmSilentType
        {
            Annunciated = 0,
            Silent = 1
        }

        #endregion
    }
}
