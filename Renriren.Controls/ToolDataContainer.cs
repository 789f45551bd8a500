using System;
using System.Collections.Generic;
using static Renriren.Device.DatabaseComms;

namespace Renriren.Controls
{
    /// <summary>
    /// Helper object for main application test report authoring.
    ///
    /// This object is passed around between the various test classes until the
    /// test has completed. It acts as a grouping of common data that can be
    /// manipulated by the different test classes.
    /// </summary>
    public abstract class ToolDataContainer
    {
        /// <summary>
        /// Gets a value indicating which report the data should be placed into when a test completes.
        /// </summary>
        public abstract ReportHandler.ReportType ReportType { get; }

        /// <summary>
        /// Gets a value indicating which database table the data should be placed into when a test completes.
        /// </summary>
        /// <remarks>This differs from the report type in that the IR100 stores a factory set of single shot tests (zero and equivalence)
        /// whereas the report customisation has a bump, zero and equivalence speed choices.</remarks>
        public abstract string TableName { get; }
        
        /// <summary>
        /// Gets the list of database fields that the test data order to.
        /// </summary>
        /// <returns>The list of database data fields.</returns>
        public abstract List<ReadWriteObject> GetReadWriteCollection();

        /// <summary>
        /// Gets or sets the value of Alarm 1 for equivalence values.
        /// </summary>
        /// <value>The Alarm 1 value.</value>
        public float AlarmOne { get; set; }

        /// <summary>
        /// Gets or sets the value of Alarm 2 for equivalence values.
        /// </summary>
        /// <value>The Alarm 2 value.</value>
        public float AlarmTwo { get; set; }

        /// <summary>
        /// Gets or sets the the temperature.
        /// </summary>
        /// <value>The temperature.</value>
        public float Temperature { get; set; }

        /// <summary>
        /// Gets or sets the over all pass and fail result.
        /// </summary>
        /// <value>The result.</value>
        /// <remarks>A value of -1 means that the test result has not been set. A value of 0 means that test failed. A value of 1 means that the test passed.</remarks>
        public int Result { get; set; } = EventResult.Undefined;

        /// <summary>
        /// Named values of Result.
        /// </summary>
        public static class EventResult
        {
            public const int Undefined = -1;
        }

        /// <summary>
        /// Gets or sets the name of the gas.
        /// </summary>
        /// <value>The name of the gas.</value>
        public string GasName { get; set; }

        /// <summary>
        /// Gets or sets the gas unit.
        /// </summary>
        /// <value>The name of the gas unit.</value>
        public string GasUnit { get; set; }

        /// <summary>
        /// Gets or sets the range.
        /// </summary>
        /// <value>The range.</value>
        public float Range { get; set; }

        
        /// <summary>
        /// Builds the seven database fields shared by every test type, so derived classes can add
        /// their own fields to the list returned by GetReadWriteCollection. The field names here
        /// are the column keys, so renaming one changes where the value is written.
        /// </summary>
        protected List<ReadWriteObject> CommonReadWriteCollection()
        {
            // Values are read from the properties at the moment of the call, so call this only
            // after the test has filled them in. Result goes out as -1 if no pass or fail was ever
            // set, and GasName or GasUnit go out as null if never assigned.
            return new List<ReadWriteObject> {
                new ReadWriteObject("GasName", GasName, ReadWriteObject.FieldType.Text),
                new ReadWriteObject("Range", Range, ReadWriteObject.FieldType.Number),
                new ReadWriteObject("UnitName", GasUnit, ReadWriteObject.FieldType.Text),
                new ReadWriteObject("Result", Result, ReadWriteObject.FieldType.Number),
                new ReadWriteObject("AlarmOne", AlarmOne, ReadWriteObject.FieldType.Number),
                new ReadWriteObject("AlarmTwo", AlarmTwo, ReadWriteObject.FieldType.Number),
                new ReadWriteObject("Temperature", Temperature, ReadWriteObject.FieldType.Number) };
        }
    }
}
