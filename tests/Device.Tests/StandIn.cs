using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Threading;
using Renriren.Device;

namespace Device.Tests
{
    /// <summary>
    /// socat's pty pair, the program end linked as the given /dev/ttyUSB port, and (when seed
    /// files are given) the instrument stand-in on the other end, answering from those seeds in
    /// stubs/Instrument. Both are stopped on Dispose.
    /// </summary>
    public sealed class StandIn : IDisposable
    {
        private readonly string port;
        private readonly string folder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
        private Process socat;
        private Process instrument;

        public StandIn(string port, params string[] seeds)
        {
            HandShake();
            string root = AppDomain.CurrentDomain.BaseDirectory;
            while (!File.Exists(Path.Combine(root, "Renriren.sln")))
                root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar));
            Directory.CreateDirectory(folder);
            string end = Path.Combine(folder, "instrument");
            this.port = port;
            // A link left by an earlier run would be taken for the new one.
            File.Delete(port);
            try
            {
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
            catch
            {
                Dispose();
                throw;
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

        public void Dispose()
        {
            foreach (Process p in new[] { instrument, socat }.Where(p => p != null))
            {
                if (!p.HasExited) p.Kill();
                p.WaitForExit();
            }
            // A killed socat leaves its links behind.
            File.Delete(port);
            Directory.Delete(folder, true);
        }
    }
}
