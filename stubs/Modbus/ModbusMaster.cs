// Stand-in for the Modbus master library the Device part imports (no registry serves it):
// Modbus RTU over the SerialPort it is given, functions 0x03 and 0x10 only.
using System;
using System.IO.Ports;
using Modbus.Client;
using Modbus.IO;

namespace Modbus.Device
{
    public class ModbusMaster
    {
        private readonly ModbusTransport transport;

        private ModbusMaster(SerialPort port)
        {
            transport = new ModbusTransport(port);
        }

        public static ModbusMaster Create(SerialPort port)
        {
            return new ModbusMaster(port);
        }

        /// <summary>
        /// When set, a "slave device busy" reply is asked again until the port's read timeout
        /// has passed, instead of being thrown straight away.
        /// </summary>
        public bool IsGasPro { get; set; }

        /// <summary>
        /// Reads holding registers; the bytes come back in wire order (each register high byte first).
        /// </summary>
        public byte[] ReadHoldingRegisters(byte slaveAddress, ushort startAddress, ushort numberOfPoints)
        {
            byte[] pdu = Pdu.ReadHoldingRegisters(startAddress, numberOfPoints);
            byte[] reply = Transact(slaveAddress, pdu, 3 + numberOfPoints * 2);
            byte[] data = new byte[reply[2]];
            Array.Copy(reply, 3, data, 0, data.Length);
            return data;
        }

        /// <summary>
        /// Writes registers from bytes that hold each register low byte first, as the callers'
        /// converters lay them out; each pair is swapped onto the wire.
        /// </summary>
        public void WriteMultipleRegisters(byte slaveAddress, ushort startAddress, byte[] data)
        {
            byte[] pdu = Pdu.WriteMultipleRegisters(startAddress, data);
            Transact(slaveAddress, pdu, 6);
        }

        private byte[] Transact(byte slaveAddress, byte[] pdu, int replyLength)
        {
            DateTime giveUp = DateTime.Now.AddMilliseconds(transport.ReadTimeout);
            while (true)
            {
                try
                {
                    return transport.Transact(slaveAddress, pdu, replyLength);
                }
                catch (SlaveException ex) when (IsGasPro && ex.SlaveExceptionCode == 6 && DateTime.Now < giveUp)
                {
                }
            }
        }
    }
}
