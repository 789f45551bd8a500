// Part of the instrument stand-in: the analyser's holding registers, filled from the seed file.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;

namespace Instrument
{
    /// <summary>
    /// The holding registers, indexed by the 1-based address the program's code uses (the wire
    /// address plus one). Every register reads, 0 unless seeded or written. Two windows are paged:
    /// writing n to 1100 shows fuel slot n at 1101..1126 (writes there go to that slot), and the
    /// report window 1005..1079 shows one stored report record, chosen through 1002 and 1004.
    /// </summary>
    public class RegisterBank
    {
        private const int FuelSelect = 1100;
        private const int FuelFirst = 1101;
        private const int FuelLength = 26;

        private const int ReportCount = 1001;
        private const int ReportStep = 1002;
        private const int ReportReset = 1004;
        private const int ReportFirst = 1005;
        private const int ReportLength = 75;

        private readonly ushort[] registers = new ushort[65537];
        private readonly Dictionary<int, ushort[]> fuelPages = new Dictionary<int, ushort[]>();
        private readonly List<ushort[]> reports = new List<ushort[]>();
        private int fuelSlot;
        private int reportPointer;

        public ushort[] Read(int address, int count)
        {
            ushort[] values = new ushort[count];
            Array.Copy(registers, address, values, 0, count);
            return values;
        }

        public void Write(int address, ushort[] values)
        {
            for (int i = 0; i < values.Length; i++)
                Write(address + i, values[i]);
        }

        private void Write(int address, ushort value)
        {
            registers[address] = value;

            if (address == FuelSelect)
            {
                fuelSlot = value;
                Array.Copy(FuelPage(fuelSlot), 0, registers, FuelFirst, FuelLength);
            }
            else if (address >= FuelFirst && address < FuelFirst + FuelLength)
            {
                FuelPage(fuelSlot)[address - FuelFirst] = value;
            }
            else if (address == ReportReset && value != 0)
            {
                // Back to the top: the first record.
                reportPointer = 0;
            }
            else if (address == ReportStep && (value == 1 || value == 2))
            {
                // 1 steps to the next record, 2 shows the record at the pointer (after a reset,
                // the first); either way the record lands in the report window.
                if (value == 1)
                    reportPointer++;
                ushort[] record = reportPointer < reports.Count ? reports[reportPointer] : new ushort[ReportLength];
                Array.Copy(record, 0, registers, ReportFirst, ReportLength);
            }
        }

        private ushort[] FuelPage(int slot)
        {
            ushort[] page;
            if (!fuelPages.TryGetValue(slot, out page))
            {
                page = new ushort[FuelLength];
                fuelPages[slot] = page;
            }
            return page;
        }

        /// <summary>
        /// Reads the seed file (format in seed.txt). Lines before any section header, or after
        /// [registers], fill the bank; after [fuel n] they fill fuel slot n (addresses
        /// 1101..1126); each [report] starts a new stored report record (addresses 1005..1079).
        /// The report count at 1001 is set to the number of records.
        /// </summary>
        public void LoadSeed(string path)
        {
            ushort[] target = registers;
            int targetFirst = 0;
            int lineNumber = 0;

            foreach (string rawLine in File.ReadAllLines(path))
            {
                lineNumber++;
                string line = StripComment(rawLine).Trim();
                if (line.Length == 0)
                    continue;

                try
                {
                    if (line.StartsWith("["))
                    {
                        string[] header = line.Trim('[', ']').Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                        switch (header[0])
                        {
                            case "registers":
                                target = registers;
                                targetFirst = 0;
                                break;
                            case "fuel":
                                target = FuelPage(int.Parse(header[1]));
                                targetFirst = FuelFirst;
                                break;
                            case "report":
                                target = new ushort[ReportLength];
                                reports.Add(target);
                                targetFirst = ReportFirst;
                                break;
                            default:
                                throw new FormatException("unknown section " + header[0]);
                        }
                        continue;
                    }

                    string[] parts = line.Split(new[] { ' ', '\t' }, 3, StringSplitOptions.RemoveEmptyEntries);
                    if (parts.Length < 3)
                        throw new FormatException("expected <address> <kind> <value>");
                    int address = (int)ParseInteger(parts[0]);
                    ushort[] words = Encode(parts[1], parts[2].Trim());
                    int index = address - targetFirst;
                    if (index < 0 || index + words.Length > target.Length || (target == registers && address < 1))
                        throw new FormatException("address " + address + " is outside this section");
                    Array.Copy(words, 0, target, index, words.Length);
                }
                catch (Exception ex)
                {
                    throw new FormatException(path + ":" + lineNumber + ": " + ex.Message, ex);
                }
            }

            registers[ReportCount] = (ushort)reports.Count;
            fuelSlot = registers[FuelSelect];
            Array.Copy(FuelPage(fuelSlot), 0, registers, FuelFirst, FuelLength);
        }

        private static string StripComment(string line)
        {
            bool quoted = false;
            for (int i = 0; i < line.Length; i++)
            {
                if (line[i] == '"')
                    quoted = !quoted;
                else if (line[i] == '#' && !quoted)
                    return line.Substring(0, i);
            }
            return line;
        }

        private static long ParseInteger(string text)
        {
            if (text.StartsWith("0x", StringComparison.OrdinalIgnoreCase))
                return long.Parse(text.Substring(2), NumberStyles.HexNumber, CultureInfo.InvariantCulture);
            return long.Parse(text, NumberStyles.Integer, CultureInfo.InvariantCulture);
        }

        /// <summary>
        /// Turns one seed value into registers: 32-bit kinds high word first, strings two ASCII
        /// characters a register (first in the high byte), padded with zeros to N registers.
        /// </summary>
        private static ushort[] Encode(string kind, string value)
        {
            switch (kind)
            {
                case "u16":
                case "i16":
                    return new[] { (ushort)ParseInteger(value) };
                case "u32":
                case "i32":
                    return Split((uint)ParseInteger(value));
                case "float":
                    return Split(BitConverter.ToUInt32(BitConverter.GetBytes(float.Parse(value, CultureInfo.InvariantCulture)), 0));
            }

            if (kind.StartsWith("str"))
            {
                int length = int.Parse(kind.Substring(3));
                if (value.Length < 2 || !value.StartsWith("\"") || !value.EndsWith("\""))
                    throw new FormatException("a string value goes in double quotes");
                byte[] text = Encoding.ASCII.GetBytes(value.Substring(1, value.Length - 2));
                if (text.Length > length * 2)
                    throw new FormatException("string longer than " + (length * 2) + " characters");
                ushort[] words = new ushort[length];
                for (int i = 0; i < text.Length; i++)
                    words[i / 2] |= (ushort)(i % 2 == 0 ? text[i] << 8 : text[i]);
                return words;
            }

            throw new FormatException("unknown kind " + kind);
        }

        private static ushort[] Split(uint value)
        {
            return new[] { (ushort)(value >> 16), (ushort)value };
        }
    }
}
