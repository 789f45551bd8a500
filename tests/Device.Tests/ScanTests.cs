/*
 * Runs PortScanner's FGA fleet scan over one pty port and checks what it detects: one device with
 * the model, identifier, serial, port and baud that the seeds give, or nothing when no instrument
 * answers. Scan limits the scanner to that port, 9600 baud and address 1, collects DeviceDetected
 * devices under a lock, and waits for ScanComplete.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using Renriren.Device;
using Xunit;

namespace Device.Tests
{
    public class ScanTests
    {
        /// <summary>
        /// Scans the one port as the program's FGA scan does (9600 baud, Modbus address 1) and
        /// gives the devices detected once the scan is complete.
        /// </summary>
        private static List<Renriren.Device.Device> Scan(PortScanner scanner, string port)
        {
            // The scanner's events then come on pool threads rather than on the test's own.
            SynchronizationContext.SetSynchronizationContext(null);
            var detected = new List<Renriren.Device.Device>();
            // ScanComplete sets this, and the test waits on it for up to 60 seconds.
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
            // A copy is returned under the lock, so a late detection cannot change the list while
            // the caller reads it.
            lock (detected) return detected.ToList();
        }

        /// <summary>
        /// The second case passes seed-evo.txt after seed.txt, and the expected type follows from
        /// the identifier the instrument reports.
        /// </summary>
        [Theory]
        [InlineData("/dev/ttyUSB97", DeviceType.SprintV, "SprintV2", "SV2-0042107", "seed.txt")]
        [InlineData("/dev/ttyUSB98", DeviceType.SprintEVO, "SprintEVO2", "SE2-0031544", "seed.txt seed-evo.txt")]
        public void TheScanFindsTheStandInAndIdentifiesTheModelItsIdentifierNames(string port, DeviceType type, string identifier, string serial, string seeds)
        {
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
                // Both models are Sprint devices, and each seed gives an oxygen sensor as the
                // first sensor.
                Assert.Equal(SprintEnums.SprintSensorType.Oxygen, ((Sprint)dev).Sensor1Type);
                // The device is disconnected before StandIn stops the processes on its pty.
                scanner.DisconnectDevice(dev);
            }
        }

        [Fact]
        public void AScanWithNoInstrumentOnThePortEndsWithNothingFound()
        {
            using (new StandIn("/dev/ttyUSB99"))
            {
                var scanner = new PortScanner();
                Assert.Empty(Scan(scanner, "/dev/ttyUSB99"));
                // GetDevices is empty as well, so a probe that finds nothing leaves no device
                // registered.
                Assert.Empty(scanner.GetDevices());
            }
        }
    }
}
