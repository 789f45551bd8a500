using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Threading;
using Renriren.Device;
using Xunit;

namespace Device.Tests
{
    public class ScanTests
    {
        /// <summary>
        /// socat's pty pair, the program end linked as the given /dev/ttyUSB port, and (when seed
        /// files are given) the instrument stand-in on the other end, answering from those seeds
        /// in stubs/Instrument.
        /// </summary>
        private sealed class StandIn : IDisposable
        {
            private readonly Process socat;
            private readonly Process instrument;
            private readonly string folder;
            private readonly string port;

            public StandIn(string port, params string[] seeds)
            {
                string root = Path.GetDirectoryName(typeof(ScanTests).Assembly.Location);
                while (!File.Exists(Path.Combine(root, "Renriren.sln")))
                    root = Path.GetDirectoryName(root);

                folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
                Directory.CreateDirectory(folder);
                string end = Path.Combine(folder, "instrument");
                this.port = port;
                File.Delete(port);

                socat = Process.Start(new ProcessStartInfo("socat", "pty,raw,echo=0,link=" + port + ",mode=666 pty,raw,echo=0,link=" + end + ",mode=666") { UseShellExecute = false });
                DateTime giveUp = DateTime.Now.AddSeconds(10);
                while (!(File.Exists(port) && File.Exists(end)))
                {
                    if (DateTime.Now > giveUp) throw new TimeoutException("socat made no pty pair.");
                    Thread.Sleep(50);
                }

                if (seeds.Length == 0)
                    return;
                string exe = Path.Combine(root, "stubs", "Instrument", "bin", "Debug", "net48", "Instrument.exe");
                string args = string.Join(" ", seeds.Select(s => "\"" + Path.Combine(root, "stubs", "Instrument", s) + "\""));
                instrument = Process.Start(new ProcessStartInfo("mono", "\"" + exe + "\" " + end + " " + args) { UseShellExecute = false, RedirectStandardOutput = true });
                // It prints one line once it listens.
                instrument.StandardOutput.ReadLine();
            }

            public void Dispose()
            {
                if (instrument != null)
                {
                    instrument.Kill();
                    instrument.WaitForExit();
                }
                socat.Kill();
                socat.WaitForExit();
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

        /// <summary>
        /// Scans the one port as the program's FGA scan does (9600 baud, Modbus address 1) and
        /// gives the devices detected once the scan is complete.
        /// </summary>
        private static List<Renriren.Device.Device> Scan(PortScanner scanner, string port)
        {
            // The scanner's events then come on pool threads rather than on the test's own.
            SynchronizationContext.SetSynchronizationContext(null);
            var detected = new List<Renriren.Device.Device>();
            var complete = new ManualResetEventSlim();
            scanner.DeviceDetected += (s, e) => { lock (detected) detected.Add(e.Device); };
            scanner.ScanComplete += (s, e) => complete.Set();
            scanner.AllCOMPorts = false;
            scanner.COMPorts = new List<string> { port };
            scanner.BaudRates = new List<string> { "9600" };
            scanner.ModbusStart = 1;
            scanner.ModbusEnd = 1;
            scanner.ScanPorts(PortScanner.ScanTypes.FGAFleet);
            Assert.True(complete.Wait(TimeSpan.FromSeconds(60)), "The scan did not complete.");
            // A detection is reported just before completion and may land on another thread.
            Thread.Sleep(200);
            Assert.False(scanner.IsBusy);
            lock (detected) return detected.ToList();
        }

        [Theory]
        [InlineData("/dev/ttyUSB97", DeviceType.SprintV, "SprintV2", "SV2-0042107", "seed.txt")]
        [InlineData("/dev/ttyUSB98", DeviceType.SprintEVO, "SprintEVO2", "SE2-0031544", "seed.txt seed-evo.txt")]
        public void TheScanFindsTheStandInAndIdentifiesTheModelItsIdentifierNames(string port, DeviceType type, string identifier, string serial, string seeds)
        {
            HandShake();
            using (new StandIn(port, seeds.Split(' ')))
            {
                var scanner = new PortScanner();
                var found = Scan(scanner, port);

                var dev = Assert.Single(found);
                Assert.Equal(type, dev.Type);
                Assert.Equal(identifier, dev.Identifier);
                Assert.Equal(serial, dev.Serial);
                Assert.Equal(port, dev.COMPort);
                Assert.Equal(9600, dev.BaudRate);
                Assert.Equal(SprintEnums.SprintSensorType.Oxygen, ((Sprint)dev).Sensor1Type);
                scanner.DisconnectDevice(dev);
            }
        }

        [Fact]
        public void AScanWithNoInstrumentOnThePortEndsWithNothingFound()
        {
            HandShake();
            using (new StandIn("/dev/ttyUSB99"))
            {
                var scanner = new PortScanner();
                Assert.Empty(Scan(scanner, "/dev/ttyUSB99"));
                Assert.Empty(scanner.GetDevices());
            }
        }
    }
}
