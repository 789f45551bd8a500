/*
 * Nests the Sprint enums inside a static class: log types, sensor types, calibration inputs,
 * results and operations, and pressure units. Most number their members implicitly from 0.
 * SprintCalOperation is the exception, reusing three generic values under per-input alias names.
 */
namespace Renriren.Device
{
    #region enums
    public static class SprintEnums
    {
        /// <summary>
        /// BLANK is 0, so an unset log type reads as BLANK; WORKSAFE is 15.
        /// </summary>
        public enum SprintLogType
        {
            BLANK,
            FLUE,
            PRESSURE,
            TEMPERATURE,
            ROOMSAFETY,
            FLUE_EXTENDED,
            EMISSIONS,
            PRESSURE_USA,
            ROOMSAFETY_USA,
            PRESSURE_WORKING,
            PRESSURE_OPERATING,
            APPLIANCE_SWEEP,
            GASEAIRDETECTION,
            AMBIENTAIRMONITOR,
            USER,
            WORKSAFE,
        }

        /// <summary>
        /// None is 0 and SO2 is 7.
        /// </summary>
        public enum SprintSensorType
        {
            None,
            Oxygen,
            CO,
            CO_H2_Immune,
            NO,
            CO2,
            NO2,
            SO2
        }

        /// <summary>
        /// OK is 0 and the default; the remaining fifteen results take 1 to 15.
        /// </summary>
        public enum SprintBayCalResult
        {
            OK,
            Stabilisation,
            Purge,
            FieldCal,
            ZeroShift,
            UnderRange,
            OverRange,
            GainError,
            GainHigh,
            GainLow,
            GainWarning,
            Missing,
            ZeroLow,
            ZeroHigh,
            CompensationConstantTooHigh,
            CompensationConstantTooLow
        }

        /// <summary>
        /// OK is 0 through to GainWarning at 5.
        /// </summary>
        public enum SprintTemperatureCalResult
        {
            OK,
            Missing,
            InputLow,
            InputHigh,
            GainError,
            GainWarning
        }

        /// <summary>
        /// Only Zero is explicit and the rest follow on, giving Bay1 6, Bay2 9, Bay3 10 and FiveV
        /// 15, so the bay values are not consecutive.
        /// </summary>
        public enum SprintCalInput
        {
            Zero = 0x00,
            LeakProbe,
            CJC,
            Pressure,
            FlowTemperature,
            ReturnTemperature,
            Bay1,
            Battery,
            Pump,
            Bay2,
            Bay3,
            Bay3Aux,
            Light,
            ChargerStatus,
            ChargerConnect,
            FiveV
        }

        /// <summary>
        /// Nine units, numbered from 0 (mBar) to 8 (mmHg).
        /// </summary>
        public enum SprintPressureUnit
        {
            /// <summary>
            /// Millibar
            /// </summary>
            mBar,

            /// <summary>
            /// Pascal
            /// </summary>
            Pa,

            /// <summary>
            /// HectoPascal
            /// </summary>
            hPa,

            /// <summary>
            /// KiloPascal
            /// </summary>	
            kPa,

            /// <summary>
            /// Pounds per Square Inch
            /// </summary>	
            PSI,

            /// <summary>
            /// Inches of Water Guage
            /// </summary>		
            inWg,

            /// <summary>
            /// Millimetres of Water Guage
            /// </summary>		
            mmWg,

            /// <summary>
            /// Inches of Mercury
            /// </summary>		
            inHg,

            /// <summary>
            /// Millimetres of Mercury
            /// </summary>		
            mmHg,
        }

        /// <summary>
        /// Like SprintTemperatureCalResult but without Missing, so InputLow is 1 here and 2 there;
        /// the two types cannot be exchanged by casting.
        /// </summary>
        public enum SprintPressureCalResult
        {
            OK,
            InputLow,
            InputHigh,
            GainError,
            GainWarning
        }

        /// <summary>
        /// Holds values 0 to 3; the names below are aliases, not new values.
        /// </summary>
        public enum SprintCalOperation
        {
            None = 0,
            CalFunction1,
            CalFunction2,
            CalFunction3,

            // Taking names from relevant combobox
            PressureZero = CalFunction1,
            PressurePositiveCalibration = CalFunction2,
            PressureNegativeCalibration = CalFunction3,

            /// <summary>
            /// Aliases share integers across inputs: TemperatureZero, PressureZero and BayZero are
            /// all 1. The number alone therefore doesn't say which input is meant, and ToString on
            /// such a value may return any of the names for it.
            /// </summary>
            TemperatureZero = CalFunction1,
            TemperatureCalibration = CalFunction2,

            BayZero = CalFunction1,
            BayPrimaryCalibration = CalFunction2,
            /// <summary>
            /// BaySecondaryCalibration is 3; temperature has no alias for CalFunction3.
            /// </summary>
            BaySecondaryCalibration = CalFunction3
        }
    }
    #endregion
}
