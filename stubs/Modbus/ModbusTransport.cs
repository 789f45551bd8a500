// Stand-in for the Modbus master library: the RTU framing (address, PDU, CRC-16) over a SerialPort.
using System;
using System.IO.Ports;
using Modbus.SerialPorts;

namespace Modbus.IO
{
    /// <summary>
    /// Frames one Modbus RTU request (slave address, PDU, CRC low byte first), writes it to the
    /// port, then polls for the reply: five bytes to catch an exception reply, then the rest,
    /// checking CRC, address and function.
    /// </summary>
    public class ModbusTransport : IDisposable
    {
        private readonly SerialPort port;

        public ModbusTransport()
        {
        }

        public ModbusTransport(SerialPort port)
        {
            this.port = port;
        }

        public int ReadTimeout => port.ReadTimeout > 0 ? port.ReadTimeout : 1000;

        /// <summary>
        /// Sends one request and returns the whole reply frame (CRC checked and included); an
        /// exception reply throws SlaveException, silence throws TimeoutException.
        /// </summary>
        public byte[] Transact(byte slaveAddress, byte[] pdu, int replyLength)
        {
            if (!port.IsOpen) port.Open();
            byte[] request = new byte[pdu.Length + 3];
            request[0] = slaveAddress;
            Array.Copy(pdu, 0, request, 1, pdu.Length);
            AddCrc(request);
            port.DiscardInBuffer();
            port.Write(request, 0, request.Length);

            byte[] reply = new byte[replyLength + 2];
            Read(reply, 0, 5);
            if ((reply[1] & 0x80) != 0)
            {
                CheckCrc(reply, 5);
                throw new SlaveException(reply[0], reply[1], reply[2]);
            }
            Read(reply, 5, reply.Length - 5);
            CheckCrc(reply, reply.Length);
            if (reply[0] != slaveAddress || reply[1] != pdu[0])
                throw new System.IO.IOException("Reply from slave " + reply[0] + " function " + reply[1] + " does not match the request.");
            return reply;
        }

        private void Read(byte[] buffer, int offset, int count)
        {
            DateTime giveUp = DateTime.Now.AddMilliseconds(ReadTimeout);
            while (count > 0)
            {
                if (port.BytesToRead == 0)
                {
                    if (DateTime.Now > giveUp) throw new TimeoutException("No reply from the slave.");
                    System.Threading.Thread.Sleep(5);
                    continue;
                }
                int n = port.Read(buffer, offset, Math.Min(count, port.BytesToRead));
                offset += n;
                count -= n;
            }
        }

        private static void AddCrc(byte[] frame)
        {
            ushort crc = Crc16.Compute(frame, frame.Length - 2);
            frame[frame.Length - 2] = (byte)crc;
            frame[frame.Length - 1] = (byte)(crc >> 8);
        }

        private static void CheckCrc(byte[] frame, int length)
        {
            ushort crc = Crc16.Compute(frame, length - 2);
            if (frame[length - 2] != (byte)crc || frame[length - 1] != (byte)(crc >> 8))
                throw new System.IO.IOException("CRC mismatch in the slave's reply.");
        }

        public void Dispose()
        {
        }
    }
}
