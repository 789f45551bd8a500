/*
 * Plain containers that carry report content as strings, mostly as pairs in which a ...Header
 * property sits beside a value property with a matching name. None of the classes compute, format
 * or check anything, and every auto-property stays null until a caller assigns it, so any
 * formatting of numbers, times or units happens before the values arrive here. RoomReportData
 * differs: besides auto-properties it holds two 30-slot string arrays and exposes each slot
 * through its own read-only property. Its readings are written into the arrays and read back
 * through Value0..Value29 and CO2Value0..CO2Value29. Nothing in these classes links Count to how
 * many slots are filled.
 */
namespace Renriren.Controls
{
    /// <summary>
    /// Emissions report content: fuel, reference O2 and NOx factor settings plus one sample's gas
    /// readings, each value paired with a header string of matching name, for example FuelHeader
    /// with Fuel and NOxMassHeader with NOxMass.
    /// </summary>
    public class EmissionsReportData
    {
        public string FuelHeader { get; set; }
        public string O2RefHeader { get; set; }
        public string NOxFactorHeader { get; set; }
        public string Fuel { get; set; }
        public string O2Ref { get; set; }
        public string NOxFactor { get; set; }
        public string Title { get; set; }
        public string SampleNumberHeader { get; set; }
        public string SampleTimeHeader { get; set; }
        public string O2Header { get; set; }
        public string COHeader { get; set; }
        public string CO2Header { get; set; }
        public string NOHeader { get; set; }
        public string NOxHeader { get; set; }
        public string NOxO2RefHeader { get; set; }
        public string NOxMassHeader { get; set; }
        public string SampleNumber { get; set; }
        public string SampleTime { get; set; }
        public string O2 { get; set; }
        public string CO { get; set; }
        public string CO2 { get; set; }
        public string NO { get; set; }
        public string NOx { get; set; }
        public string NOxO2Ref { get; set; }
        public string NOxMass { get; set; }
    }

    /// <summary>
    /// Flue report content built from header/value pairs such as O2Header with O2 or
    /// EfficiencyHeader with Efficiency. Unlike the other pairs, NOmg and NOxmg have no header
    /// property of their own.
    /// </summary>
    public class FlueReportData
    {
        public string MeldetecPressureHeader { get; set; }
        public string MeldetecPressure { get; set; }
        public string FuelHeader { get; set; }
        public string Fuel { get; set; }
        public string NOxFactorHeader { get; set; }
        public string NOxFactor { get; set; }
        public string Title { get; set; }
        public string O2Header { get; set; }
        public string COHeader { get; set; }
        public string CO2Header { get; set; }
        public string RatioHeader { get; set; }
        public string PressureHeader { get; set; }
        public string TemperatureNetHeader { get; set; }
        public string TemperatureFlueHeader { get; set; }
        public string TemperatureDewPointHeader { get; set; }
        public string EfficiencyHeader { get; set; }
        public string ExcessAirHeader { get; set; }
        public string NOHeader { get; set; }
        public string NOxHeader { get; set; }
        public string O2 { get; set; }
        public string CO { get; set; }
        public string CO2 { get; set; }
        public string Ratio { get; set; }
        public string Pressure { get; set; }
        public string TemperatureNet { get; set; }
        public string TemperatureFlue { get; set; }
        public string TemperatureDewPoint { get; set; }
        public string Efficiency { get; set; }
        public string ExcessAir { get; set; }
        public string NO { get; set; }
        public string NOx { get; set; }
        /// <summary>
        /// These two values sit beside NO and NOx but share no header property with them, so
        /// whatever labels them has to come from elsewhere.
        /// </summary>
        public string NOmg { get; set; }
        public string NOxmg { get; set; }
    }

    /// <summary>
    /// Pressure report content with exactly two header/value pairs, HeaderOne with ValueOne and
    /// HeaderTwo with ValueTwo.
    /// </summary>
    public class PressureReportData
    {
        public string Title { get; set; }
        public string HeaderOne { get; set; }
        public string HeaderTwo { get; set; }
        public string ValueOne { get; set; }
        public string ValueTwo { get; set; }
    }

    /// <summary>
    /// Room report content: headers, summary values and two fixed series of 30 readings stored in
    /// the Values and CO2Values arrays.
    /// </summary>
    public class RoomReportData
    {
        public string Title { get; set; }
        public string TimeHeader { get; set; }
        public string COHeader { get; set; }
        public string AllowedCOHeader { get; set; }
        public string CO2Header { get; set; }
        public string PeakCOHeader { get; set; }
        public string DurationHeader { get; set; }
        public string TimeOverHeader { get; set; }
        /// <summary>
        /// PeakCO2 is declared before its header, unlike the other pairs; declaration order has no
        /// effect on how the properties behave.
        /// </summary>
        public string PeakCO2 { get; set; }
        public string PeakCO2Header { get; set; }
        /// <summary>
        /// Count is the only non-string member, and nothing here sets it or checks it against the
        /// arrays; a reader should not assume it matches the number of non-null slots.
        /// </summary>
        public int Count { get; set; }
        public string Result { get; set; }
        public string AllowedCO { get; set; }
        public string PeakCO { get; set; }
        public string Duration { get; set; }
        public string TimeOver { get; set; }
        /// <summary>
        /// Each ValueN getter returns Values[N] directly. A slot that was never written returns
        /// null. If Values is replaced by a shorter array, for example one of length 10, Value10
        /// and above throw IndexOutOfRangeException when read.
        /// </summary>
        public string Value0 {get{return Values[0];}}
        public string Value1 { get { return Values[1]; } }
        public string Value2 { get { return Values[2]; } }
        public string Value3 { get { return Values[3]; } }
        public string Value4 { get { return Values[4]; } }
        public string Value5 { get { return Values[5]; } }
        public string Value6 { get { return Values[6]; } }
        public string Value7 { get { return Values[7]; } }
        public string Value8 { get { return Values[8]; } }
        public string Value9 { get { return Values[9]; } }
        public string Value10 { get { return Values[10]; } }
        public string Value11 { get { return Values[11]; } }
        public string Value12 { get { return Values[12]; } }
        public string Value13 { get { return Values[13]; } }
        public string Value14 { get { return Values[14]; } }
        public string Value15 { get { return Values[15]; } }
        public string Value16 { get { return Values[16]; } }
        public string Value17 { get { return Values[17]; } }
        public string Value18 { get { return Values[18]; } }
        public string Value19 { get { return Values[19]; } }
        public string Value20 { get { return Values[20]; } }
        public string Value21 { get { return Values[21]; } }
        public string Value22 { get { return Values[22]; } }
        public string Value23 { get { return Values[23]; } }
        public string Value24 { get { return Values[24]; } }
        public string Value25 { get { return Values[25]; } }
        public string Value26 { get { return Values[26]; } }
        public string Value27 { get { return Values[27]; } }
        public string Value28 { get { return Values[28]; } }
        public string Value29 { get { return Values[29]; } }
        /// <summary>
        /// CO2ValueN mirrors ValueN but reads CO2Values[N], with the same null result for unwritten
        /// slots and the same exception if the array is replaced by one shorter than 30.
        /// </summary>
        public string CO2Value0 { get { return CO2Values[0]; } }
        public string CO2Value1 { get { return CO2Values[1]; } }
        public string CO2Value2 { get { return CO2Values[2]; } }
        public string CO2Value3 { get { return CO2Values[3]; } }
        public string CO2Value4 { get { return CO2Values[4]; } }
        public string CO2Value5 { get { return CO2Values[5]; } }
        public string CO2Value6 { get { return CO2Values[6]; } }
        public string CO2Value7 { get { return CO2Values[7]; } }
        public string CO2Value8 { get { return CO2Values[8]; } }
        public string CO2Value9 { get { return CO2Values[9]; } }
        public string CO2Value10 { get { return CO2Values[10]; } }
        public string CO2Value11 { get { return CO2Values[11]; } }
        public string CO2Value12 { get { return CO2Values[12]; } }
        public string CO2Value13 { get { return CO2Values[13]; } }
        public string CO2Value14 { get { return CO2Values[14]; } }
        public string CO2Value15 { get { return CO2Values[15]; } }
        public string CO2Value16 { get { return CO2Values[16]; } }
        public string CO2Value17 { get { return CO2Values[17]; } }
        public string CO2Value18 { get { return CO2Values[18]; } }
        public string CO2Value19 { get { return CO2Values[19]; } }
        public string CO2Value20 { get { return CO2Values[20]; } }
        public string CO2Value21 { get { return CO2Values[21]; } }
        public string CO2Value22 { get { return CO2Values[22]; } }
        public string CO2Value23 { get { return CO2Values[23]; } }
        public string CO2Value24 { get { return CO2Values[24]; } }
        public string CO2Value25 { get { return CO2Values[25]; } }
        public string CO2Value26 { get { return CO2Values[26]; } }
        public string CO2Value27 { get { return CO2Values[27]; } }
        public string CO2Value28 { get { return CO2Values[28]; } }
        public string CO2Value29 { get { return CO2Values[29]; } }

        /// <summary>
        /// Public fields rather than properties, so callers can write slots directly, for example
        /// Values[3] = "12", or replace the whole array. The length of 30 must stay in step with
        /// the getters above: adding Value30 without enlarging the array would throw on read.
        /// </summary>
        public string[] Values = new string[30];
        public string[] CO2Values = new string[30];

    }

    /// <summary>
    /// Temperature report content with exactly three header/value pairs, numbered One to Three.
    /// </summary>
    public class TemperatureReportData
    {
        public string Title { get; set; }
        public string HeaderOne { get; set; }
        public string HeaderTwo { get; set; }
        public string HeaderThree { get; set; }
        public string ValueOne { get; set; }
        public string ValueTwo { get; set; }
        public string ValueThree { get; set; }
    }

    /// <summary>
    /// Tightness report content split into three sections, each with a section header and start,
    /// finish and difference headers with matching values, plus a duration value per section.
    /// </summary>
    public class TightnessReportData
    {
        public string Title { get; set; }
        public string SectionOneHeader { get; set; }
        public string StartOneHeader { get; set; }
        public string FinishOneHeader { get; set; }
        public string DiffOneHeader { get; set; }
        public string StartOne { get; set; }
        public string FinishOne { get; set; }
        /// <summary>
        /// DurationOne, DurationTwo and DurationThree have no per-section header; all three share
        /// the single DurationHeader declared below.
        /// </summary>
        public string DurationOne { get; set; }
        public string DiffOne { get; set; }
        public string SectionTwoHeader { get; set; }
        public string StartTwoHeader { get; set; }
        public string FinishTwoHeader { get; set; }
        public string DiffTwoHeader { get; set; }
        public string StartTwo { get; set; }
        public string FinishTwo { get; set; }
        public string DurationTwo { get; set; }
        public string DiffTwo { get; set; }
        public string SectionThreeHeader { get; set; }
        public string StartThreeHeader { get; set; }
        public string FinishThreeHeader { get; set; }
        public string DiffThreeHeader { get; set; }
        public string StartThree { get; set; }
        public string FinishThree { get; set; }
        public string DurationThree { get; set; }
        public string DiffThree { get; set; }
        /// <summary>
        /// One header shared by the three per-section duration values.
        /// </summary>
        public string DurationHeader { get; set; }
        /// <summary>
        /// Result is an overall value for the report and has no header property.
        /// </summary>
        public string Result { get; set; }
    }
}
