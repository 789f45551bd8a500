/*
 * Loads a firmware image from a text file and writes it to a device over a raw serial link,
 * reporting progress through an event. Parse must run first: it checks a five-line header and a
 * whole-file sum, and it fills FileDevice and FileRecords, which the programming steps later read.
 * PerformReprogram then either puts a healthy device into its bootloader (by sending a key,
 * suspending Modbus traffic and waiting) or works on a device left in recovery mode. In both cases
 * it checks the bootloader signature, erases flash, enters programming mode and streams the
 * records, waiting for a "Y" acknowledgement every 32 records. RecoveryMode carries a failed write
 * over to the next call, and RevertSerialPort hands the port back to Modbus.
 */
using Modbus.SerialPorts;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using System.IO;
using System.Threading;

namespace Renriren.Device
{
    public class Reprogrammer
    {
        #region Events
        /// <summary>
        /// A report carries either an identifier string or a percentage; Percent stays -1 when the
        /// string constructor was used, so handlers can tell which kind they received.
        /// </summary>
        public class ProgressReportEventArgs : EventArgs
        {
            public string IDString;
            public int Percent = -1;    // A percentage progress report (e.g. FlashBurn)
            public ProgressReportEventArgs(string str) { this.IDString = str; }
            public ProgressReportEventArgs(int perc) { this.Percent = perc; }
        }
        public event EventHandler<ProgressReportEventArgs> ProgressReport;
        #endregion

        #region Enums
        /// <summary>
        /// Several names share one underlying value, so comparing against one name matches all of
        /// its aliases. For example, TimeoutError, CommFail and WantBootloader all equal Fail, and
        /// Brick equals Recovery, not Bricked.
        /// </summary>
        public enum ReprogResult
        {
            OK,                 // File parsed OK
            BadHeader,          // Hex file incorrect or missing header
            IncorrectDevice,    // Hex file is for different device (only checked if ID string is provided)
            Corrupted,          // Failed CRC check
            Success,            // Actual flash write was successful
            Fail,               // Flash write failed
            Recovery,           // Device needs recovery to complete flash burning
            Bricked,            // Device won't communicate - needs factory fix
            Okay = OK, IsValid = OK, FileCorrupted = Corrupted, Complete = Success, TimeoutError = Fail, CommFail = Fail, WantBootloader = Fail,
            RecoveryRequired = Recovery, Brick = Recovery, WantRecovery = Recovery, Unrecoverable = Bricked, Abort = Bricked, WantAbort = Bricked,
        }
        #endregion

        #region Header data
        public string FileDevice;
        public string FileVersion;
        /// <summary>
        /// Expected sum taken from the "Verification=" header line and compared against the value
        /// Parse computes.
        /// </summary>
        private int FileVerify;
        #endregion FileData
        private string[] FileLines;

        private class FileRecord
        {
            public string RawData { get; set; }
            public byte Marker { get; set; }
            public byte Length { get; set; }
            public byte OffsetHi { get; set; }
            public byte OffsetLo { get; set; }
            public byte Type { get; set; }
            public byte[] Data { get; set; }
            public byte CRC { get; set; }

            public FileRecord()
            {
                      CRC = 0;
            }

            public byte[] GetBytes()
            {
                List<byte> listRet = new List<byte>();

                listRet.Add(Marker);
                listRet.Add(Length);
                listRet.Add(OffsetHi);
                listRet.Add(OffsetLo);
                listRet.Add(Type);
                if (Data != null)
                {
                    foreach (byte b in Data)
                    {
                        listRet.Add(b);
                    }
                }
                listRet.Add(CRC);

                return listRet.ToArray();
            }
        }

        /// <summary>
        /// Filled by Parse in file order; PerformProgramming sends the records in this same order.
        /// </summary>
        private List<FileRecord> FileRecords = new List<FileRecord>();

        /// <summary>
        /// When true, the next PerformReprogram skips entering the bootloader and talks to a device
        /// assumed to be already in it. It is set when programming fails and cleared once
        /// programming starts.
        /// </summary>
        public bool RecoveryMode = false;
        public bool ExtractFlag = false;

        // Used to restore the serial port's newline when the port is reverted
        private string OldNewline;

        public ReprogResult Parse(string path, string id = "")
        {
            int iLineNumber = 0;
            int iCalcFileVerify = 0;
            FileLines = System.IO.File.ReadAllLines(path);
            FileRecords.Clear();

            foreach (string line in FileLines)
            {
                switch (iLineNumber)
                {
                    case 0:
                        // The comparison is exact, so leading or trailing whitespace on this line
                        // gives BadHeader.
                        if (line != "[Header]")
                        {
                            return ReprogResult.BadHeader;
                        }
                        break;
                    case 1:
                        if (!line.StartsWith("Device="))
                        {
                            return ReprogResult.BadHeader;
                        }
                        FileDevice = line.Replace("Device=", "");
                        // The device check is skipped when no id is passed, so an empty id accepts
                        // a file for any device.
                        if(!string.IsNullOrEmpty(id) && FileDevice != id)
                        {
                            return ReprogResult.IncorrectDevice;
                        }
                        break;
                    case 2:
                        if (!line.StartsWith("Version="))
                        {
                            return ReprogResult.BadHeader;
                        }
                        FileVersion = line.Replace("Version=", "");
                        // A version left as the literal text [VERSION] is treated as an unfilled
                        // header.
                        if(FileVersion=="[VERSION]")
                        {
                            return ReprogResult.BadHeader;
                        }
                        break;
                    case 3:
                        if (!line.StartsWith("Verification="))
                        {
                            return ReprogResult.BadHeader;
                        }
                        // A non-numeric value makes Convert.ToInt32 throw instead of returning
                        // BadHeader.
                        FileVerify = Convert.ToInt32(line.Replace("Verification=", ""));
                        break;
                    case 4:
                        if (line != "[Data]")
                        {
                            return ReprogResult.BadHeader;
                        }
                        break;
                    default:
                        FileRecords.Add(ParseLine(line));
                        break;
                }
                ++iLineNumber;
            }

            // Catches files that end before the header is complete, such as an empty file. A file
            // with exactly five lines passes with no records.
            if (iLineNumber < 5)
            {
                return ReprogResult.BadHeader;
            }

            // The sum starts from the character codes of the device name. For example, "AB" gives
            // 65 + 66 = 131, and only the record loop below applies the modulo.
            for (int i = 0; i < FileDevice.Length; i++)
            {
                iCalcFileVerify += Convert.ToByte(FileDevice[i]);
            }

            for (int i = 0; i < FileRecords.Count; i++)
            {
                string data = FileRecords[i].RawData;
                for (int j = 0; j < data.Length; j++)
                {
                    // Each character of each raw record line, including the leading ':', is added,
                    // and the running total is reduced modulo 999999 after every addition.
                    iCalcFileVerify = (iCalcFileVerify + Convert.ToByte(data[j])) % 999999;
                }
            }

            if (iCalcFileVerify != FileVerify)
            {
                return ReprogResult.Corrupted;
            }
            else
            {
                return ReprogResult.OK;
            }
        }

        /// <summary>
        /// Decodes a line of the form :LLHHLLTT[data]CC, where each field is two hex digits. For
        /// example, ":00000001FF" gives Length 0, offset 0, Type 1 and CRC 0xFF.
        /// </summary>
        private FileRecord ParseLine(string line)
        {
            FileRecord record = new FileRecord();
            record.RawData = line;

            // The 11 characters are the minimum record: a colon plus five two-digit fields with no
            // data.
            if (line.Length < 11)
            {
                throw new Exception();
            }

            if (line[0].ToString() != ":")
            {
                throw new Exception();
            }

            record.Marker = Convert.ToByte(':');
            record.Length = byte.Parse(line[1].ToString() + line[2].ToString(), NumberStyles.HexNumber);
            record.OffsetHi = byte.Parse(line[3].ToString() + line[4].ToString(), NumberStyles.HexNumber);
            record.OffsetLo = byte.Parse(line[5].ToString() + line[6].ToString(), NumberStyles.HexNumber);
            record.Type = byte.Parse(line[7].ToString() + line[8].ToString(), NumberStyles.HexNumber);

            // Checks that the line holds all declared data bytes plus the checksum before any
            // indexing; extra trailing characters are ignored.
            if (line.Length < 11 + record.Length * 2)
            {
                throw new Exception();
            }

            UInt32 lineSum = record.Length;
            lineSum += record.OffsetHi;
            lineSum += record.OffsetLo;
            lineSum += record.Type;

            if (record.Length > 0)
            {
                byte[] bData = new byte[(int)record.Length];
                for (int i = 0; i < record.Length; i++)
                {
                    bData[i] = byte.Parse(line[9 + i * 2] + line[10 + i * 2].ToString(), NumberStyles.HexNumber);
                    lineSum += bData[i];
                }
                record.Data = bData;
            }

            // The checksum byte is added so that a valid record sums to a multiple of 256. In the
            // example, 0x01 + 0xFF = 0x100, and masking with 0xFF leaves 0, which passes.
            lineSum += byte.Parse(line[9 + record.Length * 2].ToString() + line[10 + record.Length * 2].ToString(), NumberStyles.HexNumber);
            lineSum = lineSum & 0x000000FF;
            record.CRC = byte.Parse(line[9 + record.Length * 2].ToString() + line[10 + record.Length * 2].ToString(), NumberStyles.HexNumber);

            if (lineSum != 0)
            {
                throw new Exception();
            }

            return record;
        }

        /// <summary>
        /// Created by InitSerialPort or InitRawComms, and set back to null by RevertSerialPort, so
        /// a later recovery call builds a new one.
        /// </summary>
        RawSerialComms rawComms = null;

        private Device Device;

        /// <summary>
        /// Flow: EnterBootloader, then InitSerialPort, SignatureCheck, EraseFlash,
        /// EnterProgrammingMode and PerformProgramming. If the bootloader cannot be entered,
        /// nothing is reverted. If programming mode fails after an erase, the result is Bricked and
        /// the port is left in raw mode. If a write fails partway, the result is Recovery and
        /// RecoveryMode is set for the next attempt.
        /// </summary>
        public ReprogResult PerformReprogram(int devType, Renriren.Device.Device dev)
        {
            ReprogResult retVal = ReprogResult.Fail;
            bool bReadyToReprogram = false;
            this.Device = dev;

            if (RecoveryMode)
            {
                retVal = ReprogResult.Recovery;
                // This device is in recovery mode, we need to figure out how to get it going
                if (ProgressReport != null)
                    ProgressReport(this, new ProgressReportEventArgs("AttemptingRecovery"));

                // A raw link kept from a failed earlier run is reused. Otherwise one is opened on
                // the device's COMPort, and OldNewline is not recorded in that case.
                if (rawComms == null)
                {
                    InitRawComms();
                }

                // Clears bytes left over from the interrupted transfer so they are not read as
                // replies to the signature request.
                if (rawComms.GetCOMPort() != null && rawComms.GetCOMPort().IsOpen)
                {
                    rawComms.GetCOMPort().DiscardInBuffer();
                    rawComms.GetCOMPort().DiscardOutBuffer();
                }

                // If the bootloader answers with its signature, the flash is erased again before
                // rewriting. If the erase fails, the result stays Recovery without programming.
                // Without a signature reply, PerformRecovery tries to resynchronise and goes
                // straight to programming without an erase.
                if (SignatureCheck())
                {
                    if (EraseFlash())
                    {
                        if (!EnterProgrammingMode())
                        {
                            retVal = ReprogResult.Bricked;
                        }
                        else
                        {
                            bReadyToReprogram = true;
                        }
                    }
                }
                else
                {
                    bReadyToReprogram = PerformRecovery();
                }
            }
            else
            {   // The device is in a sane state ready for reprogramming
                if (!EnterBootloader())
                {
                    // Couldn't communicate with the device to enter the bootloader
                }
                else if (!InitSerialPort())
                {
                    RevertSerialPort();
                }
                else if (!SignatureCheck())
                {
                    RevertSerialPort();
                }
                else if (!EraseFlash())
                {
                    RevertSerialPort();
                }
                else if (!EnterProgrammingMode())
                {
                    retVal = ReprogResult.Bricked;
                }
                else
                {
                    bReadyToReprogram = true;
                }
            }

            // RecoveryMode is cleared before writing, so it ends up true only when this write
            // attempt fails.
            if (bReadyToReprogram)
            {
                RecoveryMode = false;
                if (PerformProgramming())
                {
                    retVal = ReprogResult.Success;
                    // The port is handed back only on success. After a failure the raw link stays
                    // open for the recovery attempt.
                    RevertSerialPort();
                }
                else
                {
                    retVal = ReprogResult.Recovery;
                    RecoveryMode = true;
                }
            }
            return retVal;
        }

        /// <summary>
        /// When withTimeout is true, up to 10 read attempts are made; when it is false, only one.
        /// If every attempt fails, TimeoutException is thrown. Otherwise the text of the read that
        /// succeeded is returned.
        /// </summary>
        private string GetResponse(bool withTimeout = true)
        {
            int iTimeout = withTimeout ? 10 : 1;
            int i = 0;
            while (i < iTimeout)
            {
                if (!rawComms.Read())
                {
                    ++i;
                }
                else
                {
                    break;
                }
            }
            if (i == iTimeout)
            {
                throw new TimeoutException();
            }
            return rawComms.ResultString;
        }

        private int GetSleepTime()
        {
            // The value is read from HKLM\Renriren\Reprogramming\SleepTime in milliseconds and
            // defaults to 4000 when the key or value is missing. A non-numeric value makes
            // Convert.ToInt32 throw.
            object o = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Renriren")?.OpenSubKey("Reprogramming")?.GetValue("SleepTime", 4000);
            if(o == null)
            {
                return 4000;
            }
            else
            {
                return Convert.ToInt32(o);
            }
        }

        private bool EnterBootloader()
        {
            if (ProgressReport != null)
                ProgressReport(this, new ProgressReportEventArgs("Reprog_Bootloader"));

            uint key = 0x32D83F99;
            int sleepTime = GetSleepTime();
            // Modbus traffic is suspended only after the device accepts the bootloader request, so
            // the raw link opened next has the port to itself until RevertSerialPort resumes it.
            if (this.Device.EnterBootloaderMode(key))
            {
                this.Device.MBComms.SuspendComms();
                Thread.Sleep(sleepTime);    // Snooze for a set period of time for the device to start the bootloader
                return true;
            }
            else
            {
                return false;
            }
        }

        public void InitRawComms()
        {
            rawComms = new RawSerialComms(100000, this.Device.COMPort, null);
            // Replies from the bootloader are split on a bare "\n".
            rawComms.NewLine = Encoding.ASCII.GetString(new byte[] { Convert.ToByte('\n') });
        }

        private bool InitSerialPort()
        {
            // The raw link opens the same port that the Modbus link is using. Its original newline
            // is saved so RevertSerialPort can restore it.
            rawComms = new RawSerialComms(100000, this.Device.MBComms.GetCOMPort().PortName, null);
            OldNewline = rawComms.NewLine;
            rawComms.NewLine = Encoding.ASCII.GetString(new byte[] { Convert.ToByte('\n') });

            return true;
        }

        private bool SignatureCheck()
        {
            if (ProgressReport != null)
                ProgressReport(this, new ProgressReportEventArgs("Reprog_Connecting"));

            string sResult = string.Empty;

            // The ten ESC bytes go out before "S". The reply must equal the device name from the
            // parsed file followed by "BL", so Parse has to have run first.
            for (int i = 1; i <= 10; i++)   // Send ESC several times to ensure that it's in the right mode
            {
                rawComms.Write(Convert.ToByte((char)27));
            }
            rawComms.Write("S");
            try
            {
                sResult = GetResponse(false);
            }
            catch (TimeoutException)
            {
                return false;
            }
            return (sResult == (FileDevice + "BL"));
        }

        private bool EraseFlash()
        {
            if (ProgressReport != null)
                ProgressReport(this, new ProgressReportEventArgs("Reprog_Erasing"));

            string sResult = string.Empty;
            rawComms.Write("e");
            Thread.Sleep(2500); // The erasing takes a while
            try
            {
                // Any read error, including a timeout, leaves sResult empty, so the method reports
                // failure rather than throwing.
                sResult = GetResponse(true);
            }
            catch (Exception)
            {
            }

            return (sResult == "Y");
        }

        /// <summary>
        /// Reads single replies with a short timeout and sends a zero byte after each one until the
        /// bootloader answers "N". Because the counter is checked after it is incremented, the
        /// method gives up on the 65th read without an "N", after 64 zero bytes have been written.
        /// </summary>
        private bool PerformRecovery()
        {
            string result = "";
            int numBytesRead = 0;

            rawComms.SetTimeout(100);

            if (ProgressReport != null)
                ProgressReport(this, new ProgressReportEventArgs("AttemptingRecovery"));

            while (true)
            {
                try
                {
                    result = GetResponse(false);
                }
                catch (Exception)
                {
                    result = "";
                }

                numBytesRead++;

                if (result == "N") // We saw an N!
                {
                    break;
                }
                // Didn't get an N there, but we have an indication that the device is running the bootloader so we can talk to it. Continue until we get the N or fail after a sensible timeout value (we'll use 64 bytes here)
                if (numBytesRead > 64)
                {
                    return false;           // Failed to talk to the device, it's fully bricked - needs factory fix
                }

                rawComms.Write(Convert.ToByte(0x00));
            }

            // Sets the link timeout back to 500 after the short 100 used while probing.
            rawComms.SetTimeout(500);

            if (ProgressReport != null)
                ProgressReport(this, new ProgressReportEventArgs("SuccessfullyRecovered"));

            return true;
        }

        private bool EnterProgrammingMode()
        {
            string sResult = string.Empty;
            rawComms.Write("z");

            if (ProgressReport != null)
                ProgressReport(this, new ProgressReportEventArgs(0));

            try
            {
                sResult = GetResponse(true);
            }
            catch (Exception)
            {
            }

            return (sResult == "Y");
        }

        /// <summary>
        /// Each record is sent in binary form, with the ':' as a single byte followed by the fields
        /// and CRC. A reply is awaited after every 32nd record and after the last record, and then
        /// one final reply is read before "E" is sent.
        /// </summary>
        private bool PerformProgramming()
        {
            if (ProgressReport != null)
                ProgressReport(this, new ProgressReportEventArgs("Reprog_Updating"));

            int lastPercent = 0;
            string sResult = null;

            foreach (FileRecord record in FileRecords)
            {
                int recordIndex = FileRecords.IndexOf(record);
                byte[] recordBytes = record.GetBytes();

                // The percentage is taken before the record is sent and only reported when it
                // changes. For example, with 300 records, index 3 gives 1 and index 150 gives 50,
                // so 100 is never reported from this loop.
                int percentComplete = Convert.ToInt32(((double)recordIndex / (double)FileRecords.Count) * 100d);
                if (percentComplete != lastPercent)
                {
                    if (ProgressReport != null)
                        ProgressReport(this, new ProgressReportEventArgs(percentComplete));

                    lastPercent = percentComplete;
                }

                rawComms.Write(recordBytes);

                // Indices 31, 63, 95 and so on end each block of 32. The comparison with Last()
                // also closes a final partial block, such as index 40 in a 41-record file.
                if ((recordIndex % 32 == 31) || (record == FileRecords.Last()))
                {
                    try
                    {
                        sResult = GetResponse(true);
                    }
                    catch (TimeoutException)
                    {
                        return false;
                    }

                    // A non-"Y" block reply stops sending but still falls through to the final
                    // read. The method then succeeds only if that later reply is "Y".
                    if (sResult != "Y")
                    {
                        break;
                    }
                }
            }

            try
            {
                sResult = GetResponse(true);
            }
            catch (Exception)
            {
                return false;
            }

            if (sResult == "Y")
            {
                rawComms.Write("E");
            }

            return (sResult == "Y");
        }

        private void RevertSerialPort()
        {
            // Fix up PC serial port
            if (OldNewline != null)
            {
                rawComms.NewLine = OldNewline;
            }
            rawComms.Dispose();

            rawComms = null;

            // Modbus traffic resumes only when a Modbus link exists, and the map mode is reset to
            // public once it does.
            if (this.Device.MBComms != null)
            {
                this.Device.MBComms.ResumeComms();
                this.Device.SetModbusMapMode(ModbusMapMode.ModeResetToPublic);
            }
        }
    }
}
