using System;

namespace Renriren.Device
{
    /// <summary>
    /// Marks a property with the register block it maps to; a property may carry several blocks.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = true)]
    public class ModbusRegister : Attribute
    {
        /// <summary>
        /// The absolute address of the modbus register
        /// </summary>
        public int Address { get; set; }
        /// <summary>
        /// The number of sequential registers following the root address
        /// </summary>
        public int Count { get; set; }

        /// <summary>
        /// Category names given after the address and count when the attribute is applied.
        /// </summary>
        public string[] Categories { get; set; }

        public ModbusRegister(int address, int Count, params string[] categories)
        {
            Address = address;
            this.Count = Count;
            Categories = categories;
        }
    }
}
