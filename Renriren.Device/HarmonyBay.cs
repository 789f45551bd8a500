/*
 * Holds one sensor bay: its sensor type and the 1-based IDs of up to two channels in the parent's
 * Channels list. Device transfers select the bay by writing Index to register 300, then use the
 * block at 301.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace Renriren.Device
{
	public class HarmonyBay : Bay
	{
		public Harmony.BAYTYPE SensorType { get; set; }
		public short ChannelAID { get; set; }
		public short ChannelBID { get; set; }
		public string SensorManufacturer { get; set; }
		public string SensorModel { get; set; }
		public short SensorLife { get; set; }

		/// <summary>
		/// Index 1 resolves ChannelAID and index 2 resolves ChannelBID, the latter only for
		/// TOXICDUAL bays; an ID of 0 or above ChannelCount gives null. For example, ChannelAID 3
		/// returns Channels[2].
		/// </summary>
		public HarmonyChannel Channel(int idx)
		{
			Harmony p = (Harmony)Parent;
			if (idx == 1 && ChannelAID > 0 && ChannelAID <= p.ChannelCount)
				return (HarmonyChannel)p.Channels?[ChannelAID - 1];
			else if (idx == 2 && ChannelBID > 0 && ChannelBID <= p.ChannelCount && SensorType == Harmony.BAYTYPE.TOXICDUAL)
				return (HarmonyChannel)p.Channels?[ChannelBID - 1];
			else
				return null;
		}

		public HarmonyBay(Device par, short idx) : base(par)
		{
			Index = idx;
		}

		public override bool ReadFromDevice()
		{
			byte[] reg = null;
			reg = new byte[2];
			AppGlobals.AddInt16ToArray(ref reg, 0, Index);

			if (!Write(300, reg))
				return false;

			// Twenty registers give 40 bytes: type, the two channel IDs, two 16-byte strings at 6
			// and 22, and sensor life at 38.
			if (!Read(301, 20))
				return false;

			reg = MBComms.ResultBytes;
			SensorType = (Harmony.BAYTYPE)AppGlobals.Int16FromBytes(reg, 0);
			ChannelAID = AppGlobals.Int16FromBytes(reg, 2);
			ChannelBID = AppGlobals.Int16FromBytes(reg, 4);

			SensorManufacturer = AppGlobals.StringFromBytes(reg, 6, 16);
			SensorModel = AppGlobals.StringFromBytes(reg, 22, 16);

			SensorLife = AppGlobals.Int16FromBytes(reg, 38);

			return true;
		}

		public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
		{
			byte[] reg = null;
			if (((Harmony)Parent).SetProtect() == false)
				return false;

			if (!Write(300, (int)Index))
				return false;

			reg = new byte[6];
			AppGlobals.AddInt16ToArray(ref reg, 0, (short)SensorType);
			AppGlobals.AddInt16ToArray(ref reg, 2, ChannelAID);
			AppGlobals.AddInt16ToArray(ref reg, 4, ChannelBID);

			// Only the type and the two channel IDs are written; manufacturer, model and life are
			// read-only here.
			if (!Write(301, reg))
				return false;

			return true;
		}

		/// <summary>
		/// Sets Bay on channels whose IDs fall in 1 to 5; unlike Channel, channel B is linked
		/// whatever the sensor type.
		/// </summary>
		public void LinkChannels()
		{
			Harmony p = (Harmony)Parent;
			if (ChannelAID > 0 && ChannelAID < 6)
			{
				HarmonyChannel c = (HarmonyChannel)p.Channels[ChannelAID - 1];
				c.Bay = this;
			}

			if (ChannelBID > 0 && ChannelBID < 6)
			{
				HarmonyChannel c = (HarmonyChannel)p.Channels[ChannelBID - 1];
				c.Bay = this;
			}
		}
	}
}
