// Stand-in for the flue-gas analyser on its serial port: a Modbus RTU slave (address 1) that
// answers function 0x03 (read holding registers) and 0x10 (write multiple registers) from the
// register bank a seed file fills. It runs on the instrument end of a socat pty pair; the
// program opens the other end as its serial port. Seed files load in order, later values over
// earlier ones (seed-evo.txt after seed.txt gives a SprintEVO).
//
//   mono Instrument.exe <device-path> <seed-file>...
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IO;
using System.Threading;

namespace Instrument
{
    public static class Program
    {
        private const byte SlaveAddress = 1;

        // A frame whose length cannot be told from its header ends after this much silence.
        private const int SilenceMs = 50;

        public static int Main(string[] args)
        {
            if (args.Length < 2)
            {
                Console.Error.WriteLine("usage: mono Instrument.exe <device-path> <seed-file>...");
                return 2;
            }

            RegisterBank bank = new RegisterBank();
            for (int i = 1; i < args.Length; i++)
                bank.LoadSeed(args[i]);

            using (FileStream input = new FileStream(args[0], FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1))
            using (FileStream output = new FileStream(args[0], FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1))
            {
                BlockingCollection<byte> received = new BlockingCollection<byte>();
                Thread reader = new Thread(() => ReadBytes(input, received)) { IsBackground = true };
                reader.Start();

                Console.WriteLine("instrument: listening on " + args[0]);

                while (true)
                {
                    byte first;
                    if (!received.TryTake(out first, Timeout.Infinite))
                        break;

                    List<byte> frame = new List<byte> { first };
                    while (true)
                    {
                        int expected = ExpectedLength(frame);
                        if (expected > 0 && frame.Count >= expected)
                            break;
                        byte b;
                        // Modbus RTU ends a frame after 3.5 character times of silence. Here a 50
                        // ms gap ends only frames whose length the header does not give, while a
                        // 0x03 or 0x10 frame ends as soon as its header-given length arrives.
                        if (!received.TryTake(out b, SilenceMs))
                            break;
                        frame.Add(b);
                    }

                    byte[] reply = Handle(bank, frame.ToArray());
                    if (reply != null)
                    {
                        output.Write(reply, 0, reply.Length);
                        output.Flush();
                    }
                }
            }

            Console.WriteLine("instrument: end of input");
            return 0;
        }

        private static void ReadBytes(Stream input, BlockingCollection<byte> received)
        {
            byte[] buffer = new byte[256];
            try
            {
                int n;
                while ((n = input.Read(buffer, 0, buffer.Length)) > 0)
                {
                    for (int i = 0; i < n; i++)
                        received.Add(buffer[i]);
                }
            }
            catch (IOException)
            {
                // The pty reports EIO once socat has closed the other end.
            }
            received.CompleteAdding();
        }

        /// <summary>
        /// Length of the whole frame (with CRC) once the header tells it; 0 while unknown.
        /// </summary>
        private static int ExpectedLength(List<byte> frame)
        {
            if (frame.Count < 2)
                return 0;
            switch (frame[1])
            {
                case 0x03:
                    return 8;
                case 0x10:
                    return frame.Count < 7 ? 0 : 9 + frame[6];
                default:
                    return 0;
            }
        }

        private static byte[] Handle(RegisterBank bank, byte[] frame)
        {
            if (frame.Length < 4)
            {
                Console.WriteLine("ignored: short frame of " + frame.Length + " bytes");
                return null;
            }
            ushort crc = Crc16(frame, frame.Length - 2);
            if (frame[frame.Length - 2] != (byte)crc || frame[frame.Length - 1] != (byte)(crc >> 8))
            {
                Console.WriteLine("ignored: bad CRC on " + frame.Length + " bytes");
                return null;
            }
            // Frames to broadcast address 0 are dropped here as well, whereas a Modbus slave
            // carries out a broadcast write and sends no reply.
            if (frame[0] != SlaveAddress)
            {
                Console.WriteLine("ignored: frame for address " + frame[0]);
                return null;
            }

            byte function = frame[1];
            int wire = (frame[2] << 8) | frame[3];
            int count = frame.Length >= 6 ? (frame[4] << 8) | frame[5] : 0;

            switch (function)
            {
                case 0x03:
                {
                    // Addresses are printed 1-based, as the program's code numbers them.
                    Console.WriteLine("03 read  " + (wire + 1) + " x" + count);
                    if (count < 1 || count > 125)
                        return ExceptionReply(function, 3);
                    if (wire + count > 65536)
                        return ExceptionReply(function, 2);
                    ushort[] values = bank.Read(wire + 1, count);
                    byte[] pdu = new byte[2 + count * 2];
                    pdu[0] = function;
                    pdu[1] = (byte)(count * 2);
                    for (int i = 0; i < count; i++)
                    {
                        pdu[2 + i * 2] = (byte)(values[i] >> 8);
                        pdu[3 + i * 2] = (byte)values[i];
                    }
                    return Frame(pdu);
                }
                case 0x10:
                {
                    Console.WriteLine("10 write " + (wire + 1) + " x" + count);
                    if (count < 1 || count > 123 || frame.Length != 9 + count * 2 || frame[6] != count * 2)
                        return ExceptionReply(function, 3);
                    if (wire + count > 65536)
                        return ExceptionReply(function, 2);
                    ushort[] values = new ushort[count];
                    for (int i = 0; i < count; i++)
                        values[i] = (ushort)((frame[7 + i * 2] << 8) | frame[8 + i * 2]);
                    bank.Write(wire + 1, values);
                    return Frame(new byte[] { function, frame[2], frame[3], frame[4], frame[5] });
                }
                default:
                    Console.WriteLine(function.ToString("X2") + " unsupported function");
                    return ExceptionReply(function, 1);
            }
        }

        private static byte[] ExceptionReply(byte function, byte code)
        {
            return Frame(new byte[] { (byte)(function | 0x80), code });
        }

        private static byte[] Frame(byte[] pdu)
        {
            byte[] frame = new byte[pdu.Length + 3];
            frame[0] = SlaveAddress;
            Array.Copy(pdu, 0, frame, 1, pdu.Length);
            ushort crc = Crc16(frame, frame.Length - 2);
            frame[frame.Length - 2] = (byte)crc;
            frame[frame.Length - 1] = (byte)(crc >> 8);
            return frame;
        }

        /// <summary>
        /// CRC-16/Modbus: reflected polynomial 0xA001, start 0xFFFF; sent low byte first.
        /// </summary>
        private static ushort Crc16(byte[] bytes, int length)
        {
            ushort crc = 0xFFFF;
            for (int i = 0; i < length; i++)
            {
                crc ^= bytes[i];
                for (int bit = 0; bit < 8; bit++)
                {
                    if ((crc & 1) != 0)
                        crc = (ushort)((crc >> 1) ^ 0xA001);
                    else
                        crc = (ushort)(crc >> 1);
                }
            }
            return crc;
        }
    }
}
