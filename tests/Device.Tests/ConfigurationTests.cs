/*
 * Runs a full configuration round trip against the instrument process that StandIn starts on a pty
 * linked as /dev/ttyUSB93. It reads every field, changes each one and writes them with
 * WriteToDevice, then connects a second device to read them back. Connect asks DeviceFactory for a
 * SprintV at Modbus address 1 and 9600 baud, and fails the test if none is found. Slots gathers
 * one field from each of the ten fuel slots, indexes 0 to 9.
 */
using System;
using Renriren.Device;
using Xunit;

namespace Device.Tests
{
    public class ConfigurationTests
    {
        private const string Port = "/dev/ttyUSB93";

        private static SprintV Connect()
        {
            SprintV dev = new DeviceFactory().GetDevice<SprintV>(Port, 1, 9600);
            Assert.NotNull(dev);
            return dev;
        }

        [Fact]
        public void EveryConfigurationFieldIsReadWrittenAndReadBackFromTheInstrument()
        {
            // The port differs from those of the other test classes, because StandIn deletes and
            // relinks its port when it starts.
            using (new StandIn(Port, "seed.txt"))
            {
                // Identification reads the configuration as well.
                SprintV dev = Connect();
                Sprint.ConfigurationData conf = dev.SprintConfiguration;
                Assert.Equal(0, conf.FuelSelection);
                Assert.Equal(0, conf.TemperatureUnit);
                Assert.Equal(0, conf.PressureUnit);
                Assert.Equal(2, conf.BacklightLevel);
                Assert.Equal(512, conf.DisplayContrast);
                Assert.Equal(0, conf.KeyClickDisabled);
                Assert.Equal(10, conf.AutoOffTimeout);
                Assert.Equal(1, conf.COAlarm);
                Assert.Equal(0, conf.Efficiency);
                Assert.Equal("HVAC", conf.HeaderOne);
                Assert.Equal("Tel 01632 960123", conf.HeaderTwo);
                // The seed fills slots 0 to 4 with IDs 1 to 5, and an empty slot reads back with
                // ID -1.
                Assert.Equal(new short[] { 1, 2, 3, 4, 5, -1, -1, -1, -1, -1 }, Slots(conf, f => f.ID));
                Assert.Equal("Light Oil", conf.get_FuelData(4).Name);
                Assert.Equal(15.5f, conf.get_FuelData(4).get_Constants(0));
                Assert.Equal(1, conf.get_FuelData(4).Category);

                conf.FuelSelection = 1;
                conf.TemperatureUnit = 1;
                conf.PressureUnit = 3;
                conf.BacklightLevel = 1;
                conf.DisplayContrast = 700;
                conf.KeyClickDisabled = 1;
                conf.AutoOffTimeout = 25;
                conf.COAlarm = 0;
                conf.Efficiency = 2;
                // Header one stays within 4 characters: the code reads the supervisor password
                // from the registers after them.
                conf.HeaderOne = "Shop";
                conf.HeaderTwo = "Tel 01632 960999";
                FuelData heavy = new FuelData(6, "Heavy Oil", new float[] { 15.8f, 0.51f, 0.54f, 5.5f, 20.9f, 43.4f, 41.0f, 0.0f }) { Category = 1 };
                // Slot 0 takes slot 1's fuel, slot 1 takes the new Heavy Oil, and slots 2 to 4 are
                // cleared with null, so the read-back expects IDs 2 and 6 followed by -1 in every
                // other slot.
                conf.set_FuelData(0, conf.get_FuelData(1));
                conf.set_FuelData(1, heavy);
                conf.set_FuelData(2, null);
                conf.set_FuelData(3, null);
                conf.set_FuelData(4, null);
                Assert.True(conf.WriteToDevice());
                // The port is closed before the second connection opens it again.
                dev.ClosePort();

                // A second device reads the instrument afresh.
                conf = Connect().SprintConfiguration;
                Assert.Equal(1, conf.FuelSelection);
                Assert.Equal(1, conf.TemperatureUnit);
                Assert.Equal(3, conf.PressureUnit);
                Assert.Equal(1, conf.BacklightLevel);
                Assert.Equal(700, conf.DisplayContrast);
                Assert.Equal(1, conf.KeyClickDisabled);
                Assert.Equal(25, conf.AutoOffTimeout);
                Assert.Equal(0, conf.COAlarm);
                Assert.Equal(2, conf.Efficiency);
                Assert.Equal("Shop", conf.HeaderOne);
                Assert.Equal("Tel 01632 960999", conf.HeaderTwo);
                Assert.Equal(new short[] { 2, 6, -1, -1, -1, -1, -1, -1, -1, -1 }, Slots(conf, f => f.ID));
                // Cleared slots read back with an empty name, not null.
                Assert.Equal(new[] { "Propane", "Heavy Oil", "", "", "", "", "", "", "", "" }, Slots(conf, f => f.Name));
                // Constant 5 of the Heavy Oil fuel was built as 43.4.
                Assert.Equal(43.4f, conf.get_FuelData(1).get_Constants(5));
                Assert.Equal(1, conf.get_FuelData(1).Category);
            }
        }

        private static T[] Slots<T>(Sprint.ConfigurationData conf, Func<FuelData, T> field)
        {
            T[] values = new T[10];
            for (int n = 0; n <= 9; n++)
                values[n] = field(conf.get_FuelData(n));
            return values;
        }
    }
}
