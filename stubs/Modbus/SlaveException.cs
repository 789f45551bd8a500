// Stand-in for the Modbus master library: an exception reply from the slave.
using System;

namespace Modbus
{
    /// <summary>
    /// Holds a slave's exception reply: address, function and exception code.
    /// </summary>
    public class SlaveException : Exception
    {
        public SlaveException(byte slaveAddress, byte functionCode, byte slaveExceptionCode)
            : base("Slave " + slaveAddress + " answered function " + functionCode + " with exception code " + slaveExceptionCode + ".")
        {
            SlaveAddress = slaveAddress;
            FunctionCode = functionCode;
            SlaveExceptionCode = slaveExceptionCode;
        }

        public byte SlaveAddress { get; }
        public byte FunctionCode { get; }
        public byte SlaveExceptionCode { get; }
    }
}
