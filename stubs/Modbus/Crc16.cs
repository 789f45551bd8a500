// Stand-in for the Modbus master library: the RTU CRC-16 (polynomial 0xA001, start 0xFFFF).
namespace Modbus.SerialPorts
{
    internal static class Crc16
    {
        public static ushort Compute(byte[] frame, int length)
        {
            ushort crc = 0xFFFF;
            for (int i = 0; i < length; i++)
            {
                crc ^= frame[i];
                for (int bit = 0; bit < 8; bit++)
                    crc = (crc & 1) != 0 ? (ushort)((crc >> 1) ^ 0xA001) : (ushort)(crc >> 1);
            }
            return crc;
        }
    }
}
