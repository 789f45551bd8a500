using System;
using System.Diagnostics;
using System.IO;
using System.Security.Cryptography;
using System.Threading;
using Renriren.Device;
using Xunit;

namespace Device.Tests
{
    public class ConfigurationTests
    {
        private const string Port = "/dev/ttyUSB93";

        /// <summary>
        /// The instrument stand-in on its own socat pty pair: the program end is linked as the given
        /// /dev/ttyUSB port, the stand-in answers from the seed in the repository.
        /// </summary>
        private sealed class StandIn : IDisposable
        {
            private readonly Process socat;
            private readonly Process instrument;
            private readonly string folder;
            private readonly string port;

            public StandIn(string port)
            {
                string root = Path.GetDirectoryName(typeof(ConfigurationTests).Assembly.Location);
                while (!File.Exists(Path.Combine(root, "Renriren.sln")))
                    root = Path.GetDirectoryName(root);

                folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
                Directory.CreateDirectory(folder);
                string end = Path.Combine(folder, "instrument");
                this.port = port;
                // A link left by an earlier run would be taken for the new one.
                File.Delete(port);

                socat = Process.Start(new ProcessStartInfo("socat", "pty,raw,echo=0,link=" + port + ",mode=666 pty,raw,echo=0,link=" + end + ",mode=666") { UseShellExecute = false });
                DateTime giveUp = DateTime.Now.AddSeconds(10);
                while (!(File.Exists(port) && File.Exists(end)))
                {
                    if (DateTime.Now > giveUp) throw new TimeoutException("socat made no pty pair.");
                    Thread.Sleep(50);
                }

                string exe = Path.Combine(root, "stubs", "Instrument", "bin", "Debug", "net48", "Instrument.exe");
                string seed = Path.Combine(root, "stubs", "Instrument", "seed.txt");
                instrument = Process.Start(new ProcessStartInfo("mono", "\"" + exe + "\" " + end + " \"" + seed + "\"") { UseShellExecute = false, RedirectStandardOutput = true });
                // It prints one line once it listens.
                instrument.StandardOutput.ReadLine();
            }

            public void Dispose()
            {
                instrument.Kill();
                instrument.WaitForExit();
                socat.Kill();
                socat.WaitForExit();
                // A killed socat leaves its links behind.
                File.Delete(port);
                Directory.Delete(folder, true);
            }
        }

        /// <summary>
        /// The Modbus link asks for the program's handshake, made from the product name as the
        /// program makes it.
        /// </summary>
        private static void HandShake()
        {
            object app = typeof(HandShakeObject).Assembly.GetType("Renriren.Device.My.TheApplication").GetProperty("Application").GetValue(null);
            object info = app.GetType().GetProperty("Info").GetValue(app);
            string product = (string)info.GetType().GetProperty("ProductName").GetValue(info);
            using (SHA1CryptoServiceProvider sha1 = new SHA1CryptoServiceProvider())
            {
                new HandShakeObject(Convert.ToBase64String(sha1.ComputeHash(BitConverter.GetBytes(product.GetHashCode()))));
            }
        }

        private static SprintV Connect()
        {
            SprintV dev = new DeviceFactory().GetDevice<SprintV>(Port, 1, 9600);
            Assert.NotNull(dev);
            return dev;
        }

        [Fact]
        public void EveryConfigurationFieldIsReadWrittenAndReadBackFromTheInstrument()
        {
            HandShake();
            using (new StandIn(Port))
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
                conf.set_FuelData(0, conf.get_FuelData(1));
                conf.set_FuelData(1, heavy);
                conf.set_FuelData(2, null);
                conf.set_FuelData(3, null);
                conf.set_FuelData(4, null);
                Assert.True(conf.WriteToDevice());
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
                Assert.Equal(new[] { "Propane", "Heavy Oil", "", "", "", "", "", "", "", "" }, Slots(conf, f => f.Name));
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
