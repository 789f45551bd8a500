/*
 * Sends text or bytes and reads text lines over a serial port, wrapping each transfer between
 * CommandStart and CloseMutex and reporting Write or Read through OnTxRxStateChanged before going
 * back to None. Text is ASCII-encoded and a single byte is wrapped in a one-element array, so
 * every write ends in the byte-array overload. Exceptions during a transfer go to OnOutputMessage
 * and become a false result instead of propagating.
 */
using System;
using System.Text;

namespace Renriren.Device
{
    /// <summary>
    /// Plain text and byte traffic on a serial port (no Modbus), as the bootloader link of the
    /// reprogrammer needs.
    /// </summary>
    public class RawSerialComms : CommsProtocol
    {
        /// <summary>
        /// The line read by the last successful Read.
        /// </summary>
        public string ResultString { get; private set; }

        public RawSerialComms(int _rate, string _com, IConnectionFactory factory = null)
        {
            // With no factory given, a RawSerialMasterFactory is created.
            Factory = factory ?? new RawSerialMasterFactory();
            InitBaud(_rate);
            InitComPort(_com);
        }

        protected override void InitBaud(int _rate)
        {
            // A zero or negative rate throws; otherwise the timeout is also reset to 500.
            if (_rate <= 0) throw new BadBaudRateException();
            BaudRate = _rate;
            Timeout = 500;
        }

        public string NewLine
        {
            get { return COMPort.NewLine; }
            set { COMPort.NewLine = value; }
        }

        public void SetTimeout(int timeout)
        {
            Timeout = timeout;
        }

        public bool Write(string text)
        {
            // Encoding.ASCII turns any character outside ASCII into '?'.
            return Write(Encoding.ASCII.GetBytes(text));
        }

        public bool Write(byte value)
        {
            return Write(new byte[] { value });
        }

        public bool Write(byte[] bytes)
        {
            if (!CommandStart()) return false;
            bool result = false;
            try
            {
                OnTxRxStateChanged(TxRxState.Write);
                COMPort.Write(bytes, 0, bytes.Length);
                result = true;
            }
            catch (Exception ex)
            {
                OnOutputMessage(ex.Message);
            }
            // Because the catch swallows the exception, the state reset and CloseMutex run whether
            // the write succeeded or threw.
            OnTxRxStateChanged(TxRxState.None);
            CloseMutex();
            return result;
        }

        /// <summary>
        /// Reads one line into ResultString; false when none came within the timeout.
        /// </summary>
        public bool Read()
        {
            if (!CommandStart()) return false;
            bool result = false;
            try
            {
                OnTxRxStateChanged(TxRxState.Read);
                // When ReadLine throws, ResultString keeps the previous line, so check the return
                // value first.
                ResultString = COMPort.ReadLine();
                result = true;
            }
            catch (Exception ex)
            {
                OnOutputMessage(ex.Message);
            }
            OnTxRxStateChanged(TxRxState.None);
            CloseMutex();
            return result;
        }
    }
}
