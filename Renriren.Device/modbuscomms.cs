using System;
using System.Threading;
using System.Linq;
using Modbus.Device;

namespace Renriren.Device
{
    public class ModbusComms : CommsProtocol
    {
        public class BadModbusAddressException : Exception
        {
            public BadModbusAddressException() : base("Modbus address was out of range. Allowable values are 1 to 247.") { }
        }

        public class PassthroughException : Exception
        {
            public enum FailureType
            {
                SendRequestFail,
                GetResponseFail,
                MessageTooLarge,
                NoResponseFromPassthrough,
                CRCMismatch,
                ReadMessageModbusAddressMismatch,
                ReadMessageCommandFailure,
                ReadMessageSizeFailure,
                WriteMessageModbusAddressMismatch,
                WriteMessageCommandFailure,
                WriteMessageExceptionCodeFailure
            }
            public FailureType FailureTypeCode { get; set; }
            public ModbusComms.ModbusExceptionCode ModbusExceptionCode { get; set; }

            public PassthroughException(FailureType code, ModbusComms.ModbusExceptionCode mbCode) : base(code.ToString())
            {
                FailureTypeCode = code;
                ModbusExceptionCode = mbCode;
            }
        }

        public class ModbusCommsException : Exception
        {
            public int MessageAddress { get; set; }
            public int MessageCount { get; set; }
            public byte[] MessageData { get; set; }
            public byte FunctionCode { get; set; } = 255;
            public ModbusComms.ModbusExceptionCode SlaveExceptionCode { get; set; } = ModbusExceptionCode.NO_MODBUS_ERROR;
            public byte SlaveAddress { get; set; } = 255;

            public ModbusCommsException(global::Modbus.SlaveException ex, int add = -1, int count = -1, byte[] data = null) : base("The Modbus Slave device returned an error.", ex)
            {
                FunctionCode = ex.FunctionCode;
                SlaveExceptionCode = (ModbusComms.ModbusExceptionCode)ex.SlaveExceptionCode;
                SlaveAddress = ex.SlaveAddress;
                MessageAddress = add;
                MessageCount = count;
                MessageData = data;
            }

            public ModbusCommsException(NotImplementedException ex, int add = -1, int count = -1, byte[] data = null) : base("Communications with the Modbus Slave failed.", ex)
            {
                MessageAddress = add;
                MessageCount = count;
                MessageData = data;
            }

            public ModbusCommsException(System.IO.IOException ex, int add = -1, int count = -1, byte[] data = null) : base("IOException occured in Modbus comms.", ex)
            {
                MessageAddress = add;
                MessageCount = count;
                MessageData = data;
            }

            /// <summary>
            /// Has no slave reply to read, so it reports NO_RESPONSE, while FunctionCode and
            /// SlaveAddress keep 255.
            /// </summary>
            public ModbusCommsException(Exception ex, int add = -1, int count = -1, byte[] data = null) : base("Unexpected Exception type received in Modbus comms.", ex)
            {
                SlaveExceptionCode = ModbusExceptionCode.NO_RESPONSE;
                MessageAddress = add;
                MessageCount = count;
                MessageData = data;
            }

            public ModbusCommsException(TimeoutException ex, int add = -1, int count = -1, byte[] data = null) : base("Timed out waiting for a response.", ex)
            {
                SlaveExceptionCode = ModbusExceptionCode.NO_RESPONSE;
                MessageAddress = add;
                MessageCount = count;
                MessageData = data;
            }

            public ModbusCommsException(PassthroughException ex, int add = -1, int count = -1, byte[] data = null) : base("Passthrough comms exception occurred.", ex)
            {
                SlaveExceptionCode = ex.ModbusExceptionCode;
                MessageAddress = add;
                MessageCount = count;
                MessageData = data;
            }

            public override string Message
            {
                get
                {
                    string result = null;

                    // A MessageCount of -1 means no request details were stored, so only the base
                    // message is shown.
                    if (MessageCount == -1)
                    {
                        result = base.Message;
                    }
                    else
                    {
                        // Throws if MessageData is null while MessageCount is set.
                        result = "A: " + MessageAddress.ToString() + ", C: " + MessageCount.ToString() + ", D: " + string.Join(",", MessageData) + Environment.NewLine + base.Message;
                    }
                    return result;
                }
            }
        }
        public enum ModbusCommand
        {
            Unknown   = 0x0,
            Read      = 0x3,
            Write     = 0x10,
            ReadFail  = 0x83,
            WriteFail = 0x90
        }

        public enum ModbusExceptionCode
        {
            OK                  = 0x0,
            ILLEGAL_FUNCTION    = 0x1,
            ILLEGAL_ADDRESS     = 0x2,
            ILLEGAL_VALUE       = 0x3,
            SLAVE_FAILURE       = 0x4,
            ACKNOWLEDGE         = 0x5,
            SLAVE_DEVICE_BUSY   = 0x6,
            NEGATIVE_ACKNOWLEDGE = 0x7,
            NO_RESPONSE         = 0xFE,
            NO_MODBUS_ERROR     = 0xFF
        }


        /// <summary>
        /// Address of the communications master device - not the device we are trying to talk to.
        /// </summary>
        private int ModbusAddress = -1;

        private ModbusMaster ModbusMaster
        {
            get
            {
                return (ModbusMaster)Master;
            }
        }

        /// <summary>
        /// Modbus comms results as a byte array. Derived from ModbusMaster.ReadHoldingRegisters()
        /// </summary>
        public virtual byte[] ResultBytes { get; set; }

        /// <summary>
        ///  Information about the last Modbus exception that occurred.
        /// </summary>
        public ModbusCommsException LastModbusException { get; set; }

        /// <summary>
        /// Whether or not to wait for GasProJ device before returning a negative NAK.
        /// </summary>
        public bool GasProLogging { get; set; } = false;

        /// <summary>
        /// For automatically re-working locked states during an operation.
        /// </summary>
        private TxRxState _LockedState = TxRxState.None;

        /// <summary>
        /// 
        /// </summary>
        /// <param name="_rate">Baud rate to use for the device. 
        ///                     Selecting a higher baud rate without matching the device can result in connectivity problems. 
        ///                     In particular many IR dongles cannot work a ran 230400, so set to 38400 as a safe maximum value. </param>
        /// <param name="_com">Name of the comport to use.</param>
        /// <param name="_mb">Modbus address of the device. Valid values between 1-248.</param>
        public ModbusComms(int _rate, string _com, int _mb, IConnectionFactory factory = null)
        {
            if (factory == null)
            {
                Factory = new ModbusMasterFactory();
            }
            else
            {
                Factory = factory;
            }

            InitBaud(_rate);
            InitComPort(_com);
            InitAddress(_mb);

            HandShake();
        }

        /// <summary>
        /// Sets BaudRate and a matching Timeout that shrinks as the rate rises, from 500 at 9600
        /// down to 20 at 230400. Any other rate throws BadBaudRateException.
        /// </summary>
        protected override void InitBaud(int _rate)
        {
            switch (_rate)
            {
                case 9600:
                    BaudRate = 9600;
                    Timeout = 500;
                    break;
                case 14400:
                    BaudRate = 14400;
                    Timeout = 425;
                    break;
                case 19200:
                    BaudRate = 19200;
                    Timeout = 375;
                    break;
                case 28800:
                    BaudRate = 28800;
                    Timeout = 250;
                    break;
                case 38400:
                    BaudRate = 38400;
                    Timeout = 125;
                    break;
                case 115200:
                    BaudRate = 115200;
                    Timeout = 50;
                    break;
                case 230400:
                    BaudRate = 230400;
                    Timeout = 20;
                    break;
                default:
                    throw new BadBaudRateException();
            }
        }

        public enum IntegerType
        {
            Int16,
            UInt16,
            Int32,
            UInt32
        }

        /// <summary>
        /// Users of this class can use these to set the state and have it be cached for use in a later operation.
        /// </summary>
        /// <param name="txrx"></param>
        public void LockFeedback(TxRxState txrx)
        {
            OnTxRxStateChanged(txrx);
            this._LockedState = txrx; //TxRxState.None indicates not locked
        }

        #region Modbus Setup and Address Changing
        private void InitAddress(int _mb)
        {
            //Basic setup of Modbus Master communications
            ModbusAddress = _mb;
        }

        public void ChangeModbusAddress(int add)
        {
            ModbusAddress = add;
        }
        #endregion

        #region Basic Port Testing
        protected override bool CommandStart()
        {
            var result = base.CommandStart();

            //The equivalent of the sensor not being ready before talking to it for the first time. Workaround by returning the failure directly. This should never get triggered normally.
            //If we're suspended here what we're doing is simulating "sensor doesn't respond", which is valid. Do not throw any other exceptions.
            if(!result && !Suspended) //Suspended is an odd case
            {
                // Records a failure so callers reading LastModbusException see why nothing was
                // sent; not done while suspended.
                LastModbusException = new ModbusCommsException(new InitCommsException(), -1, -1, new byte[0]);
            }

            return (result);
        }

        /// <summary>
        /// Completely close the serial port, not just use the mutex mid-communication. Often occurs after a communications failure.
        /// </summary>
        public void ClosePort()
        {
            base.ClosePort();
        }
        #endregion

        #region Exception Handling
        private void CommandException(global::Modbus.SlaveException ex, ModbusCommand com, int add, int count, byte[] data)
        {
            LastModbusException = new ModbusCommsException(ex, add, count, data);
            CommandException(LastModbusException.Message, com);
        }

        private void CommandException(NotImplementedException ex, ModbusCommand com, int add, int count, byte[] data)
        {
            LastModbusException = new ModbusCommsException(ex, add, count, data);
            CommandException(LastModbusException.Message, com);
        }

        private void CommandException(FormatException ex, ModbusCommand com, int add, int count, byte[] data)
        {
            LastModbusException = new ModbusCommsException(ex, add, count, data);
            CommandException(LastModbusException.Message, com);
        }

        private void CommandException(System.IO.IOException ex, ModbusCommand com, int add, int count, byte[] data)
        {
            LastModbusException = new ModbusCommsException(ex, add, count, data);
            CommandException(LastModbusException.Message, com);
        }

        private void CommandException(TimeoutException ex, ModbusCommand com, int add, int count, byte[] data)
        {
            LastModbusException = new ModbusCommsException(ex, add, count, data);
            CommandException(LastModbusException.Message, com);
        }

        private void CommandException(Exception ex, ModbusCommand com, int add, int count, byte[] data)
        {
            LastModbusException = new ModbusCommsException(ex, add, count, data);
            CommandException(LastModbusException.Message, com);
        }

        private void CommandException(string msg, ModbusCommand com)
        {
            // Clears any locked state so this failure always reaches the client as ReadFailed or
            // WriteFailed.
            LockFeedback(TxRxState.None);
            OnTxRxStateChanged(com == ModbusCommand.Read ? TxRxState.ReadFailed : TxRxState.WriteFailed);
            OnOutputMessage(msg);
        }
        #endregion

        #region Standard Modbus

        /// <summary>
        /// Basic Modbus Read function
        /// </summary>
        /// <param name="Address">Address of data to collect</param>
        /// <param name="RegisterCount">How many consecutive addresses to read.</param>
        /// <returns>Returns true if data received as expected. ResultBytes will contain received bytes.</returns>
        public virtual bool ReadRegisters(int Address, int RegisterCount)
        {
            bool Result = false;
            if (!CommandStart()) return (false);

            // While a locked state is set, per-call Read/None notices are held back so the client
            // sees only the locked state.
            if (_LockedState == TxRxState.None) OnTxRxStateChanged(TxRxState.Read);
            try
            {
                ModbusMaster.IsGasPro = GasProLogging;
                // Register addresses in this class are 1-based and the master is 0-based, so 1 is
                // subtracted; ModbusAddress must fit in a byte or Convert throws.
                ResultBytes = ModbusMaster.ReadHoldingRegisters(System.Convert.ToByte(ModbusAddress), System.Convert.ToUInt16(Address - 1), System.Convert.ToUInt16(RegisterCount));

                // Each holding register is two bytes, so any other length counts as a failed read.
                if (ResultBytes.Count() != RegisterCount * 2)
                {
                    throw new IncorrectBytesException();
                }
                Result = true;
                if (_LockedState == TxRxState.None) OnTxRxStateChanged(TxRxState.None);
            }
            catch (global::Modbus.SlaveException ex)
            {
                CommandException(ex, ModbusCommand.Read, Address, RegisterCount, new byte[0]);
            }
            catch (NotImplementedException ex)
            {
                CommandException(ex, ModbusCommand.Read, Address, RegisterCount, new byte[0]);
            }
            catch (System.IO.IOException ex)
            {
                CommandException(ex, ModbusCommand.Read, Address, RegisterCount, new byte[0]);
            }
            catch (TimeoutException ex)
            {
                CommandException(ex, ModbusCommand.Read, Address, RegisterCount, new byte[0]);
            }
            catch (Exception ex)
            {
                //SlaveAddress and FunctionCode will be unkown (255)
                CommandException(ex, ModbusCommand.Read, Address, RegisterCount, new byte[0]);
            }
            // CloseMutex runs on both success and failure, once CommandStart has succeeded.
            CloseMutex();
            return (Result);
        }

        /// <summary>
        /// Basic Modbus Write function
        /// </summary>
        /// <param name="Address">Address to write data to</param>
        /// <param name="Value">Bytes to write starting at Address</param>
        /// <returns>Returns true if successful.</returns>
        public virtual bool WriteRegisters(int Address, byte[] Value)
        {
            bool Result = false;
            if (!CommandStart()) return (false);

            if (_LockedState == TxRxState.None) OnTxRxStateChanged(TxRxState.Write); //We set the locked state to avoid telling the client too many things.
            try
            {
                // Registers are 16 bits, so an odd byte count is rejected before sending and
                // reported through the FormatException path.
                if (Value.Count() % 2 == 1)
                {
                    throw new FormatException();
                }

                ModbusMaster.WriteMultipleRegisters(System.Convert.ToByte(ModbusAddress), System.Convert.ToUInt16(Address - 1), Value);
                Result = true;
                if (_LockedState == TxRxState.None) OnTxRxStateChanged(TxRxState.None);
            }
            catch (global::Modbus.SlaveException ex)
            {
                // A slave ACKNOWLEDGE reply means the device accepted the write and will finish it
                // later, so it counts as success.
                if (ex.SlaveExceptionCode == Convert.ToByte(ModbusExceptionCode.ACKNOWLEDGE))
                {
                    Result = true;
                    if (_LockedState == TxRxState.None) OnTxRxStateChanged(TxRxState.None);
                }
                else
                {
                    // The register count for the report is the byte count halved and rounded.
                    CommandException(ex, ModbusCommand.Write, Address, System.Convert.ToInt32(Value.Count() / 2.0f), Value);
                }
            }
            catch (NotImplementedException ex)
            {
                CommandException(ex, ModbusCommand.Write, Address, System.Convert.ToInt32(Value.Count() / 2.0f), Value);
            }
            catch (System.IO.IOException ex)
            {
                CommandException(ex, ModbusCommand.Write, Address, System.Convert.ToInt32(Value.Count() / 2.0f), Value);
            }
            catch (FormatException ex)
            {
                CommandException(ex, ModbusCommand.Write, Address, System.Convert.ToInt32(Value.Count() / 2.0f), Value);
            }
            catch (Exception ex)
            {
                //SlaveAddress and FunctionCode will be unkown (255)
                CommandException(ex, ModbusCommand.Write, Address, System.Convert.ToInt32(Value.Count() / 2.0f), Value);
            }
            CloseMutex();
            return (Result);
        }

        // Various Integer Types
        public virtual bool WriteRegisters(int Address, Int16 Value)
        {
            Byte[] bytes = new Byte[2];
            AppGlobals.AddInt16ToArray(ref bytes, 0, Value);
            return (WriteRegisters(Address, bytes));
        }

        // Various Integer Types
        public virtual bool WriteRegisters(int Address, UInt16 Value)
        {
            Byte[] bytes = new Byte[2];
            AppGlobals.AddUInt16ToArray(ref bytes, 0, Value, false);
            return (WriteRegisters(Address, bytes));
        }

        public virtual bool WriteRegisters(int Address, Int32 Value)
        {
            Byte[] bytes = new Byte[4];
            AppGlobals.AddInt32ToArray(ref bytes, 0, Value, false);
            return (WriteRegisters(Address, bytes));
        }

        public virtual bool WriteRegisters(int Address, UInt32 Value)
        {
            Byte[] bytes = new Byte[4];
            AppGlobals.AddUInt32ToArray(ref bytes, 0, Value, false);
            return (WriteRegisters(Address, bytes));
        }

        public virtual bool WriteRegisters(int Address, Single Value)
        {
            Byte[] bytes = new Byte[4];
            AppGlobals.AddFloatToArray(ref bytes, 0, Value, false);
            return (WriteRegisters(Address, bytes));
        }

        #endregion

        #region Passthrough
        /// <summary>
        /// Basic Python Passthrough Read function
        /// </summary>
        /// <param name="Address">Address of data to collect</param>
        /// <param name="MBAddress">the address of the device we want to talk to.</param>
        /// <param name="PTAddress">the address from whence to retrieve the data</param>
        /// <param name="PTMaxSize">the number of bytes to retrieve</param>
        /// <param name="RegisterCount">the number of 2-byte registers to read from the address</param>
        /// <returns>Returns true if data received as expected. ResultBytes will contain received bytes.</returns>
        public virtual bool PTReadRegisters(int Address, int MBAddress, int PTAddress, int PTMaxSize, int RegisterCount)
        {
            byte[] Message = BuildPTMessage(ModbusCommand.Read, MBAddress, Address, RegisterCount);
            return (PTPerform(PTAddress, PTMaxSize, Message, ModbusCommand.Read, MBAddress));
        }

        /// <summary>
        /// Basic Python Passthrough Write function
        /// </summary>
        /// <param name="Address">Address to write data to</param>
        /// <param name="MBAddress">the address of the device we want to talk to.</param>
        /// <param name="PTAddress">the address from whence to retrieve the data</param>
        /// <param name="PTMaxSize">the number of bytes to retrieve</param>
        /// <param name="Data">Bytes to write starting at Address</param>
        /// <returns>Returns true if successful.</returns>
        public virtual bool PTWriteRegisters(int Address, int MBAddress, int PTAddress, int PTMaxSize, byte[] Data)
        {
            // Odd byte counts round to the nearest even, so 3 bytes give 2 registers.
            // BuildPTMessage then throws during its pair swap.
            int RegisterCount = System.Convert.ToInt32(Data.Count() / 2.0f);
            byte[] Message = BuildPTMessage(ModbusCommand.Write, MBAddress, Address, RegisterCount, Data);
            return (PTPerform(PTAddress, PTMaxSize, Message, ModbusCommand.Write, MBAddress));
        }

        /// <summary>
        /// Writes the relay message into the register block at PTAddress, polls that block until
        /// the reply is ready, then checks its CRC, slave ID, command and length. Sets
        /// LastModbusException on every failure path.
        /// </summary>
        private bool PTPerform(int PTAddress, int PTMaxSize, byte[] Message, ModbusCommand op, int ptMB)
        {
            bool Result = false;

            // One mutex per port name is shared across instances, so only one relayed transaction
            // uses a given port at a time. Every return path below must call ReleasePTMutex.
            if (!AppGlobals.ptMutex.ContainsKey(COMPort.PortName)) AppGlobals.ptMutex.Add(COMPort.PortName, new Mutex());
            AppGlobals.ptMutex[COMPort.PortName].WaitOne();

            // Send request
            if (WriteRegisters(PTAddress, Message))
            {
                // Get Result

                bool responseNotReady = true;

                //this takes far too long, so don't add any further logging in here
                do
                {
                    if (ReadRegisters(PTAddress, PTMaxSize))
                    {
                        // The first register of the relay buffer is a status/length word: 0 means
                        // still busy, 0xFE7E no reply, 0xFFFF too large, anything else is the
                        // reply length.
                        int ResponseLength = AppGlobals.UInt16FromBytes(ResultBytes, 0);
                        switch (ResponseLength)
                        {
                            case 0:
                                //Transaction still in progress
                                responseNotReady = true;
                                break;

                            case 0xFE7E:
                                //No response
                                LastModbusException = new ModbusCommsException(new PassthroughException(PassthroughException.FailureType.NoResponseFromPassthrough, ModbusExceptionCode.NO_MODBUS_ERROR));
                                ReleasePTMutex();
                                return (false);
                            case 0xFFFF:
                                //Message too long
                                LastModbusException = new ModbusCommsException(new PassthroughException(PassthroughException.FailureType.MessageTooLarge, ModbusExceptionCode.NO_MODBUS_ERROR));
                                ReleasePTMutex();
                                return (false);

                            default:
                                //Succesful read
                                responseNotReady = false;
                                break;
                        }
                    }
                    else
                    {
                        //failed to get response
                        LastModbusException = new ModbusCommsException(new PassthroughException(PassthroughException.FailureType.GetResponseFail, ModbusExceptionCode.NO_RESPONSE));
                        ReleasePTMutex();
                        return (false);
                    }
                } while (responseNotReady);

                // Process Response
                int ExpectedResponseLength = AppGlobals.UInt16FromBytes(ResultBytes, 0);
                if (ExpectedResponseLength < 2 || ExpectedResponseLength + 1 >= ResultBytes.Count())
                {
                    LastModbusException = new ModbusCommsException(new PassthroughException(PassthroughException.FailureType.GetResponseFail, ModbusExceptionCode.NO_MODBUS_ERROR));
                    ReleasePTMutex();
                    return (false);
                }
                int PTSlaveID = ResultBytes[2];
                ModbusCommand PTMBCommand = (ModbusCommand)ResultBytes[3];
                ModbusExceptionCode PTSlaveError = (ModbusExceptionCode)ResultBytes[4];

                //Check CRC
                byte[] crcBytes = new byte[2];
                // The reply's length word counts from byte 2, so the two CRC bytes sit at offsets
                // ExpectedResponseLength and ExpectedResponseLength + 1, taken high byte first
                // into crcBytes[1].
                crcBytes[1] = ResultBytes[ExpectedResponseLength];
                crcBytes[0] = ResultBytes[ExpectedResponseLength + 1]; // we get CRC from the other device, so need to calculate ourselves
                UInt16 ReceivedCRC = AppGlobals.UInt16FromBytes(crcBytes, 0);

                // The CRC covers the bytes from offset 2 up to the CRC itself, i.e.
                // ExpectedResponseLength - 2 bytes, leaving out the length word.
                Byte[] responseArr = AppGlobals.CropArray(ResultBytes, 2, ExpectedResponseLength - 2, false);
                UInt16 CalculatedCRC = AppGlobals.GetCRC(responseArr);

                if (ReceivedCRC != CalculatedCRC)
                {
                    LastModbusException = new ModbusCommsException(new PassthroughException(PassthroughException.FailureType.CRCMismatch, PTSlaveError));
                    string str = "";
                    foreach (byte b in ResultBytes)
                    {
                        str += b.ToString("X2") + " ";
                    }
                    string buff = Environment.NewLine + "=======================" + Environment.NewLine
                        + "Passthrough CRC Failure" + Environment.NewLine
                        + "=======================" + Environment.NewLine
                        + "Received CRC: " + ReceivedCRC.ToString("X") + Environment.NewLine
                        + "Calculated CRC: " + CalculatedCRC.ToString("X") + Environment.NewLine
                        + "Full Buffer: " + str + Environment.NewLine
                        + "=======================" + Environment.NewLine + Environment.NewLine;
                    OnOutputMessage(buff);

                    ReleasePTMutex();
                    return (false);
                }
                else
                {
                    // Process Result
                    if (op == ModbusCommand.Read)
                    {
                        //Get requested length
                        crcBytes[1] = Message[7];
                        crcBytes[0] = Message[6];
                        // Message[6] and Message[7] hold the register count after the final pair
                        // swap, so this rebuilds the requested count and doubles it into bytes.
                        var readLen = AppGlobals.UInt16FromBytes(crcBytes, 0) * 2;

                        if (ptMB != PTSlaveID)
                        {
                            //Detected wrong MB address.
                            LastModbusException = new ModbusCommsException(new PassthroughException(PassthroughException.FailureType.ReadMessageModbusAddressMismatch, PTSlaveError));
                            ResultBytes = null;
                        }
                        else if (op != PTMBCommand)
                        {
                            //Detected incorrect Modbus command - either ReadFail or just wrong
                            LastModbusException = new ModbusCommsException(new PassthroughException(PassthroughException.FailureType.ReadMessageCommandFailure, PTSlaveError));
                            ResultBytes = null;
                        }
                        else if (readLen != ExpectedResponseLength - 5)
                        {
                            //readLen =  (2 * requested num of registers)
                            //ExpectedResponseLength - 5 =  ID 254 command numResult0 numResult1 data data CRClo CRChi
                            //                              1   1   1   1           1           1       1   1   1
                            //                              = 4

                            //Incorrect number of returned bytes
                            LastModbusException = new ModbusCommsException(new PassthroughException(PassthroughException.FailureType.ReadMessageSizeFailure, PTSlaveError));
                            ResultBytes = null;
                        }
                        else
                        {
                            //Success with no errors.
                            ResultBytes = AppGlobals.CropArray(ResultBytes, 5, ExpectedResponseLength - 5, false);
                            Result = true;
                        }
                    }
                    else
                    {
                        if (ptMB == PTSlaveID)
                        {
                            switch (PTMBCommand)
                            {
                                case ModbusCommand.Write:
                                    Result = true;
                                    break;

                                // An ACKNOWLEDGE exception from the far device counts as success,
                                // the same as on a direct write.
                                case ModbusCommand.WriteFail:
                                    if (PTSlaveError == ModbusExceptionCode.ACKNOWLEDGE)
                                    {
                                        Result = true;
                                    }
                                    else
                                    {
                                        LastModbusException = new ModbusCommsException(new PassthroughException(PassthroughException.FailureType.WriteMessageExceptionCodeFailure, PTSlaveError));
                                    }
                                    break;

                                default:
                                    LastModbusException = new ModbusCommsException(new PassthroughException(PassthroughException.FailureType.WriteMessageCommandFailure, PTSlaveError));
                                    break;
                            }
                        }
                        else
                        {
                            LastModbusException = new ModbusCommsException(new PassthroughException(PassthroughException.FailureType.WriteMessageModbusAddressMismatch, PTSlaveError));
                        }
                    }
                }
            }
            else
            {
                LastModbusException = new ModbusCommsException(new PassthroughException(PassthroughException.FailureType.SendRequestFail, ModbusExceptionCode.NO_MODBUS_ERROR));
            }
            ReleasePTMutex();
            return (Result);
        }


        private void ReleasePTMutex()
        {
            AppGlobals.ptMutex[COMPort.PortName].ReleaseMutex();
        }


        //Delimited bytes are: COMMS
        //                       COMMS NO
        //               RESULT  COMMS NO DATA DATA CRC      CRC    PAD=00  | PAD=00  PAD=00 (last for even delimited bytes, last two for odd delimited)
        // 1                                                          
        // Command Char  Result  J0    J1           K0     K1
        //----------------------------------------------------------------------------
        // Non-Delimited
        // 00 08           08     01    03 03 1A 00  21     38
        // 01 08           08     01    03 03 1A 00  21     38
        //
        // Non-Delimited Fail
        // 00 09           09     02    83 02 C0     f1     81
        // 01 09           09     02    83 02 C0     f1     81
        //
        // Delimited
        // 00 06 C2 B2    10     04    03 04 AA AA 12 05    13    31            <- Last is PAD
        // 00 07 C2 B2    10     05    03 04 AA AA 12 05    13    31            <- Last 2 are PAD
        // 01 07 C2 B2    10     06    03 04 AA AA 12 05    13    00    66      <- Last 2 are PAD
        //
        // Delimited Fail
        // 00 07 C3 B2    10     03    83 02 C0     f1     81    00
        // 00 08 C3 B2    10     04    83 02 C0     f1     81    00   A3
        // 01 08 C3 B2    10     04    83 02 C0     f1     81    00   A3
        //----------------------------------------------------------------------------

        
        /// <summary>
        /// Build a complete Python, properly encoded CommsCommand for transmission.
        /// </summary>
        /// <param name="pto">Type of operation - Read or Write.</param>
        /// <param name="MBAddress">Address of the device to contact - CollectorID</param>
        /// <param name="Address">Starting address to read from - BlockStart (+1)</param>
        /// <param name="RegisterCount">How many registers to read - BlockLength</param>
        /// <param name="Data">For writes only - the data bytes to write.</param>
        /// <returns></returns>
        public virtual Byte[] BuildPTMessage(ModbusCommand pto, int MBAddress, int Address, int RegisterCount, byte[] Data = null)
        {
            if (MBAddress < 1 || MBAddress > 247)
            {
                throw new BadModbusAddressException();
            }

            if (Address < 1)
            {
                throw new ArgumentException();
            }

            if (RegisterCount < 1 || RegisterCount > 120)
            {
                throw new ArgumentException();
            }

            // Delimit bytes 0 and 1
            byte[] ArrayLine = new byte[6];
            // PadValue is taken off the total size when writing the length word: 2 for reads, 3
            // for writes, which carry an extra byte-count byte.
            Int32 PadValue = 2; // assume odd delimited, so need to start from 3rd position (element 2)
            ArrayLine[0] = (byte)MBAddress;
            ArrayLine[1] = (byte)pto;
            // Address is 1-based here but sent 0-based, so Address 1 goes out as 0.
            AppGlobals.AddUInt16ToArray(ref ArrayLine, 2, (UInt16)(Address - 1)); // Collector starts addressing at 1, but our lib starts at 0.
            AppGlobals.AddUInt16ToArray(ref ArrayLine, 4, (UInt16)RegisterCount);

            switch (pto)
            {
                case ModbusCommand.Read:
                    if (Data != null)
                    {
                        throw new ArgumentException();
                    }
                    break;

                case ModbusCommand.Write:
                    if (Data == null)
                    {
                        throw new ArgumentNullException();
                    }
                    // A write adds a byte-count byte at index 6, then the data, plus one spare
                    // trailing byte that the CRC also covers.
                    Array.Resize<byte>(ref ArrayLine, 6 + Data.Count() + 1);
                    ArrayLine[6] = Convert.ToByte(2 * RegisterCount);
                    // Data needs byte-swapping
                    Data = (byte[])Data.Clone();
                    for (int i = 0; i < (Data.Count() / 2.0); i++)
                    {
                        byte x = Data[i * 2];
                        Data[(i * 2)] = Data[(i * 2) + 1];
                        Data[(i * 2) + 1] = x;
                    }
                    Data.CopyTo(ArrayLine, 7);
                    PadValue = 3;
                    break;

                default:
                    throw new ArgumentException();
            }

            // add CRC
            Int32 n = ArrayLine.Count();
            UInt16 CRC = AppGlobals.GetCRC(ArrayLine);
            Array.Resize<byte>(ref ArrayLine, n + 2);
            AppGlobals.AddUInt16ToArray(ref ArrayLine, n, CRC, false);

            // Delimit
            n = ArrayLine.Count() + 1;
            if (n % 2 == 0) n += 1;
            Byte[] Response = new Byte[n + 1];
            ArrayLine.CopyTo(Response, 2);

            // After this point, we can discard whether ODD or EVEN delimited byte total.

            // Add message length - recalc length now
            n = Response.Count();
            AppGlobals.AddUInt16ToArray(ref Response, 0, (UInt16)(n - PadValue));

            // bytes in each packet sent are flipped!
            // (keep doing for 16 (?) bit chunks: swap each 2, od length or not)
            Int32 g = n / 2;
            for (int i = 0; i < g; i++)
            {
                byte x = Response[i * 2];
                Response[(i * 2)] = Response[(i * 2) + 1];
                Response[(i * 2) + 1] = x;
            }
            return (Response);
        }
        #endregion
    }
}
