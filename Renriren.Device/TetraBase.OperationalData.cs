/*
 * Holds live readings for four channels and fills them from device registers. It reads two 32-bit
 * status words from the shared block at 101, then for each channel a status, a raw gas code and a
 * reading from that channel's block at channel number times 1000. The channel records are created
 * once in the constructor and handed out by one-based index.
 */
using System;

namespace Renriren.Device
{
    public partial class TetraBase
    {
        public class OperationalData : Device.OperationalData
        {
            /// <summary>
            /// Maps channel numbers 1 to 4 onto their records; 0, 5 or any other number yields
            /// null, so callers must use the same one-based numbering as ReadFromDevice.
            /// </summary>
            public ChannelBlock get_ChannelData(int idx)
            {
                switch (idx)
                {
                    case 1:
                        return ChannelData1;
                    case 2:
                        return ChannelData2;
                    case 3:
                        return ChannelData3;
                    case 4:
                        return ChannelData4;
                    default:
                        break;
                }
                return null;
            }
            private ChannelBlock ChannelData1 { get; set; }
            private ChannelBlock ChannelData2 { get; set; }
            private ChannelBlock ChannelData3 { get; set; }
            private ChannelBlock ChannelData4 { get; set; }
            public OperationalData(Device par) : base(par)
            {
                ChannelData1 = new ChannelBlock();
                ChannelData2 = new ChannelBlock();
                ChannelData3 = new ChannelBlock();
                ChannelData4 = new ChannelBlock();
            }



            public override bool ReadFromDevice()
            {
                // read status block
                if (!Read(101, 4)) { return false; }
                byte[] b = MBComms.ResultBytes;
                Status1 = AppGlobals.UInt32FromBytes(b, 0);
                Status2 = AppGlobals.UInt32FromBytes(b, 4);
                // Channel n uses registers n*1000 + offset. For example, channel 3 reads its flag
                // at 3000, its status at 3100-3101, its raw gas at 3106 and its value at
                // 3102-3103.
                for (Int32 index = 1; index <= 4; index++)
                {
                    // Read 'Valid' flag
                    if (!Read(index * 1000 + 0, 1)) { return false; }
                    b = MBComms.ResultBytes;
                    // A zero flag ends the whole read with success, so channels after the first
                    // absent one keep whatever values they held before.
                    if (AppGlobals.UInt16FromBytes(b, 0) == 0)
                    {
                        // Flag not set so absent gas   
                        return true;
                    }
                    // read status
                    if (!Read(index * 1000 + 100, 2)) { return false; }
                    b = MBComms.ResultBytes;
                    get_ChannelData(index).Status = AppGlobals.UInt32FromBytes(b, 0);

                    // Read raw gas type
                    if (!Read(index * 1000 + 106, 1)) { return false; }
                    // Convert.ToInt16 throws OverflowException for register values above 32767.
                    set_RawGas(index, Convert.ToInt16(AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0)));


                    // Read actual reading/value
                    if (!Read(index * 1000 + 102, 2)) { return false; }
                    set_Value(index, AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0));

                }
                return true;
            }

            public class ChannelBlock
            {
                public ushort Index { get; set; }
                public uint Status { get; set; }
            }
        }
    }
}
