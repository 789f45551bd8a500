using System;
using System.IO.Ports;
using System.Threading;

namespace Renriren.Device
{
    /// <summary>
    /// Base of the serial protocols: one shared port and one mutex per port name, so that every
    /// protocol object on the same port takes turns.
    /// </summary>
    public abstract class CommsProtocol : IDisposable
    {
        public class BadBaudRateException : Exception
        {
            public BadBaudRateException() : base("The baud rate is not supported.") { }
        }

        public class InitCommsException : Exception
        {
            public InitCommsException() : base("The communications port could not be opened.") { }
        }

        public class IncorrectBytesException : Exception
        {
            public IncorrectBytesException() : base("An incorrect number of bytes was received.") { }
        }

        public event EventHandler<MessageEventArgs> OutputMessage;
        public event EventHandler<TxRxEventArgs> TxRxStateChanged;

        protected IConnectionFactory Factory { get; set; }

        /// <summary>
        /// The protocol's interface object on the port, from the factory (the Modbus master).
        /// </summary>
        protected object Master { get; set; }

        protected SerialPort COMPort { get; set; }

        public int BaudRate { get; protected set; }

        /// <summary>
        /// Read and write timeout of the port, in milliseconds.
        /// </summary>
        public int Timeout { get; protected set; }

        public bool Suspended { get; private set; }

        protected abstract void InitBaud(int _rate);

        protected void InitComPort(string _com)
        {
            try
            {
                COMPort = AppGlobals.COMPorts.GetOrAdd(_com, name => Factory.GetCOMPort(name));
                lock (AppGlobals.mutComms)
                {
                    if (!AppGlobals.mutComms.ContainsKey(_com)) AppGlobals.mutComms.Add(_com, new Mutex());
                }
                Master = Factory.GetMaster(COMPort);
            }
            catch (ArgumentException)
            {
                throw new InitCommsException();
            }
        }

        /// <summary>
        /// The calling program must have shown its key (a HandShakeObject) before any comms.
        /// </summary>
        protected void HandShake()
        {
            if (AppGlobals.HSObj == null) throw new HandShakeObject.UnauthorisedAccessException();
            AppGlobals.HSObj.Perform();
        }

        private Mutex PortMutex => AppGlobals.mutComms[COMPort.PortName];

        /// <summary>
        /// Takes the port's mutex and opens the port at this object's baud rate and timeout.
        /// Returns false, holding nothing, when suspended or when the port cannot be had.
        /// </summary>
        protected virtual bool CommandStart()
        {
            if (Suspended) return false;
            try
            {
                PortMutex.WaitOne();
            }
            catch (AbandonedMutexException)
            {
            }
            try
            {
                if (COMPort.BaudRate != BaudRate) COMPort.BaudRate = BaudRate;
                COMPort.ReadTimeout = Timeout;
                COMPort.WriteTimeout = Timeout;
                if (!COMPort.IsOpen) COMPort.Open();
                return true;
            }
            catch (Exception ex)
            {
                OnOutputMessage(ex.Message);
                PortMutex.ReleaseMutex();
                return false;
            }
        }

        protected void CloseMutex()
        {
            PortMutex.ReleaseMutex();
        }

        public void ClosePort()
        {
            try
            {
                PortMutex.WaitOne();
            }
            catch (AbandonedMutexException)
            {
            }
            try
            {
                if (COMPort.IsOpen) COMPort.Close();
            }
            catch (Exception ex)
            {
                OnOutputMessage(ex.Message);
            }
            PortMutex.ReleaseMutex();
        }

        public SerialPort GetCOMPort()
        {
            return COMPort;
        }

        /// <summary>
        /// Stops this object's traffic and frees the port for another user (such as the
        /// reprogrammer's raw link) until ResumeComms.
        /// </summary>
        public void SuspendComms()
        {
            ClosePort();
            Suspended = true;
        }

        public void ResumeComms()
        {
            Suspended = false;
        }

        public void UpdateBaudRate(int _rate)
        {
            InitBaud(_rate);
        }

        protected void OnOutputMessage(string msg)
        {
            OutputMessage?.Invoke(this, new MessageEventArgs(msg));
        }

        protected void OnTxRxStateChanged(TxRxState state)
        {
            TxRxStateChanged?.Invoke(this, new TxRxEventArgs(state));
        }

        public virtual void Dispose()
        {
            ClosePort();
        }
    }
}
