/*
 * Holds a device's connection settings and its three communication channels, and passes their
 * events on through two events of its own. Assigning DBComms, GasDBComms or MBComms unhooks this
 * object's handlers from the channel held before and hooks them onto the new one. A replaced
 * channel therefore stops reporting through this object. Database command failures from either
 * database channel become OutputMessage events carrying the failed SQL. Modbus messages and
 * transmit/receive state changes are re-raised with this object as sender.
 */
using System;

using System.Runtime.CompilerServices;
using Renriren.Device;
namespace Renriren.Device
{
    public class CommsObject
    {
        #region Events

        /// <summary>
        /// Raised for Modbus output messages and for failed database commands; subscribers get this
        /// object as sender, not the channel.
        /// </summary>
        public event EventHandler<MessageEventArgs> OutputMessage;

        public event EventHandler<TxRxEventArgs> TxRxStateChanged;
        #endregion

        #region Properties
        /// <summary>
        /// Public backing field of SprintProMesageSystem, so reading or writing either one touches
        /// the same reference.
        /// </summary>
        public ISprintProMessageProc _sprintProMessageSystem = null;
        public virtual int ModbusAddress { get; set; }

        public string COMPort { get; set; }

        public int BaudRate { get; set; }

        public int DeviceKey { get; set; }

        public virtual DeviceType Type { get; set; } = DeviceType.Unknown;

        /// <summary>
        /// The charger the device pairs with; none unless a device family says so.
        /// </summary>
        public virtual DeviceType PairedChargerType { get { return DeviceType.Unknown; } }

        /// <summary>
        /// Only a virtual device may be given a file name; any assignment otherwise throws
        /// InvalidOperationException, including null. Reading always works and gives null until
        /// set.
        /// </summary>
        public string FileName
        {
            get
            {
                return _FileName;
            }
            set
            {
                if (IsVirtual)
                {
                    _FileName = value;
                }
                else
                {
                    throw new InvalidOperationException();
                }
            }
        }

        public UserDatabaseComms DBComms
        {
            get
            {
                return _DBComms;
            }

            // Synchronized locks this instance, so concurrent assignments cannot interleave the
            // unhook, store and hook steps and leave a handler on a channel no longer held.
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                // Detach from the old channel first; without this a replaced channel would keep
                // raising OutputMessage through this object.
                if (_DBComms != null)
                {
                    _DBComms.CommandFailed -= DBComms_CommandFailed;
                }

                _DBComms = value;

                if (value != null)
                {
                    _DBComms.CommandFailed += DBComms_CommandFailed;
                }
            }
        }

        public GasDatabaseComms GasDBComms
        {
            get
            {
                return _GasDBComms;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_GasDBComms != null)
                {
                    // Shares DBComms_CommandFailed with the user database, so failures from both
                    // databases reach subscribers in the same form.
                    _GasDBComms.CommandFailed -= DBComms_CommandFailed;
                }

                _GasDBComms = value;

                if (value != null)
                {
                    _GasDBComms.CommandFailed += DBComms_CommandFailed;
                }
            }
        }

        public ModbusComms MBComms
        {
            get
            {
                return _MBComms;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                if (_MBComms != null)
                {
                    _MBComms.OutputMessage -= MBComms_OutputMessage;
                    _MBComms.TxRxStateChanged -= MBComms_TxRxStateChanged;
                    
                }

                _MBComms = value;

                if (value != null)
                {
                    _MBComms.OutputMessage += MBComms_OutputMessage;
                    _MBComms.TxRxStateChanged += MBComms_TxRxStateChanged;
                }
            }
        }

        public ISprintProMessageProc SprintProMesageSystem
        {
            get
            {
                return _sprintProMessageSystem;
            }
            set
            {
                
                _sprintProMessageSystem = value;
            }
        }

        

        public bool IsVirtual { get; set; }
        #endregion

        #region Methods
        /// <summary>
        /// Empty hook for derived device types to set up their channels; both factories default to
        /// null.
        /// </summary>
        protected virtual void InitComms(IConnectionFactory modbusFactory = null, IDatabaseConnectionFactory dbFactory = null)
        {
        }
        #endregion

        #region Private

        #region Data
        private string _FileName;

        [AccessedThroughProperty("DBComms")]
        private UserDatabaseComms _DBComms;

        [AccessedThroughProperty("GasDBComms")]
        private GasDatabaseComms _GasDBComms;

        [AccessedThroughProperty("MBComms")]
        private ModbusComms _MBComms;
        #endregion

        #region Event Handlers
        protected void DBComms_CommandFailed(object sender, DatabaseComms.DatabaseCommsFailedEventArgs e)
        {
            // For failed SQL "SELECT 1" the message is "SQL Failed:", a line break, then "SELECT
            // 1".
            OutputMessage?.Invoke(this, new MessageEventArgs("SQL Failed: " + Environment.NewLine + e.SQL));
        }

        protected void MBComms_OutputMessage(object sender, MessageEventArgs e)
        {
            OutputMessage?.Invoke(this, e);
        }

        protected void MBComms_TxRxStateChanged(object sender, TxRxEventArgs e)
        {
            TxRxStateChanged?.Invoke(this, e);
        }
        #endregion

        #endregion
    }
}
