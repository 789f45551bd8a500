// Stand-in for the Modbus master library: the request PDUs of functions 0x03 and 0x10.
namespace Modbus.Client
{
    internal static class Pdu
    {
        public static byte[] ReadHoldingRegisters(ushort startAddress, ushort count)
        {
            return new byte[] { 0x03, (byte)(startAddress >> 8), (byte)startAddress, (byte)(count >> 8), (byte)count };
        }

        /// <summary>
        /// The data bytes hold each register low byte first, as the callers' converters lay them
        /// out; each pair is swapped onto the wire (high byte first).
        /// </summary>
        public static byte[] WriteMultipleRegisters(ushort startAddress, byte[] data)
        {
            int count = data.Length / 2;
            byte[] pdu = new byte[6 + count * 2];
            pdu[0] = 0x10;
            pdu[1] = (byte)(startAddress >> 8);
            pdu[2] = (byte)startAddress;
            pdu[3] = (byte)(count >> 8);
            pdu[4] = (byte)count;
            pdu[5] = (byte)(count * 2);
            for (int i = 0; i < count; i++)
            {
                pdu[6 + i * 2] = data[i * 2 + 1];
                pdu[7 + i * 2] = data[i * 2];
            }
            return pdu;
        }
    }
}
