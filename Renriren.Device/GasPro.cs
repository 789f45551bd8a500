/*
 * Models a fixed monitor with four bays and five channels, builds its default layout in memory and
 * talks to the unit over Modbus registers. Most device operations write a channel selector or a
 * command value, then read the result from MBComms.ResultBytes, which each Read replaces. Long
 * jobs are started with a command value and then polled every 250 ms until the register reports
 * completion. Feature answers depend on the bay sensor types, so the bays must be loaded first.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Threading;
using static Renriren.Device.DatabaseComms;

namespace Renriren.Device
{
    /// <summary>
    /// A GasPRO is a fixed noitification point with multiple sensor bays, sensors, channels and alarms.
    /// It is hardwired to a central monitoring point using various modules.
    /// We need to push various files to the OLED display and channels to activate it
    /// Typically we will have at least Low and High notifications associated with individual channels, 
    /// and a maximum number of alarms that would be: (LTWA/STWA/Hi/Lo) * (Channel count).
    /// </summary>
    public class GasPro : Harmony
	{
		#region "Properties"
		public override DeviceType Type { get { return DeviceType.GasPro; } set { } }

		/// <summary>
		/// True when any bay holds an IRDUALRANGE sensor; an empty Bays list gives false.
		/// </summary>
		public bool IsTankPro
		{
			get
			{
				foreach(HarmonyBay bay in Bays)
				{
					if (bay.SensorType == BAYTYPE.IRDUALRANGE)
						return true;
				}
				return false;
			}
		}
		/// <summary>
		/// Fixed at five; HarmonyBay.Channel uses this as the upper bound for 1-based channel IDs,
		/// and the loops below also assume five channels.
		/// </summary>
		public override int ChannelCount
		{
			get
			{
				return 5;
			}
		}

		public override bool AllowDBConfigurations
		{
			get
			{
				return true;
			}
		}

		#endregion

		/// <summary>
		/// Due and service reporting need a tank unit; otherwise the break falls through to the
		/// final return false instead of the base class. Bump modes follow IsClandestine, pump
		/// features need HarmonyConfiguration.Pumped equal to 1, and the listed flash bump, output,
		/// button and vibrate cases share the default base path.
		/// </summary>
		public override bool SupportsFeature(FeatureType feature)
		{
			switch (feature)
			{
				case FeatureType.DueReporting:
				case FeatureType.ServiceReporting:
					if (IsTankPro == true)
						return true;
					else
						break;
				case FeatureType.SmartBump:
				case FeatureType.SpeedyBump:
					return !IsClandestine();
				case FeatureType.BatteryCal:
					return true;
				case FeatureType.PumpCal:
				case FeatureType.PumpControl:
					return HarmonyConfiguration.Pumped == 1 ? true : false;
				case FeatureType.FlashBump:
				case FeatureType.AOutType:
				case FeatureType.ButtonPush:
				case FeatureType.VibrateControl:
				default:
					return base.SupportsFeature(feature);
			}
			return false;
		}


		public override void InitVirtual(string _filename, IDatabaseConnectionFactory dbFactory = null)
		{
			base.InitVirtual(_filename, dbFactory);
			LoadDefaults();
		}

		/// <summary>
		/// Bays and Channels are appended to, so the fixed indexes below assume both lists started
		/// empty; bays get Index 1 to 4 and channels 1 to 5.
		/// </summary>
		public override void LoadDefaults()
		{
			Identifier = "Gas-Pro";

			for (int loop = 1; loop <= 4; loop++)
			{
				Bays.Add(new HarmonyBay(this, (short)loop));
			}

			for (int loop = 1; loop <= 5; loop++)
			{
				Channels.Add(new HarmonyChannel(this, loop));
			}

			HarmonyIdentification.PCBVersion = 0;

			//Bay Type definitions
			get_HarmonyBay(0).SensorType = Renriren.Device.Harmony.BAYTYPE.TOXICDUAL;
			get_HarmonyBay(1).SensorType = Renriren.Device.Harmony.BAYTYPE.PELLISTOR;
			get_HarmonyBay(2).SensorType = Renriren.Device.Harmony.BAYTYPE.IRSINGLETOXIC;
			get_HarmonyBay(3).SensorType = Renriren.Device.Harmony.BAYTYPE.OXYGEN;

			//Bay - Channel link
			get_HarmonyBay(0).ChannelAID = 1;
			// Channel IDs are 1-based: the dual toxic bay carries channels 1 and 2, and each other
			// bay carries one channel.
			get_HarmonyBay(0).ChannelBID = 2;
			get_HarmonyBay(1).ChannelAID = 3;
			get_HarmonyBay(2).ChannelAID = 4;
			get_HarmonyBay(3).ChannelAID = 5;

			foreach (HarmonyChannel channel in Channels)
			{
				// Mirrors those links in memory: channels 1 and 2 map to Bays[0], and channel n
				// above 2 maps to Bays[n - 2], so channel 3 gets Bays[1] and channel 5 gets
				// Bays[3].
				channel.Bay = channel.Index == 1 ? Bays[0] : Bays[channel.Index - 2];
			}

			//Channel defaults
			for (int chIdx = 0; chIdx < 5; chIdx++)
			{
				//Global channel defaults
				get_HarmonyChannel(chIdx).CalInterval = 180;
				get_HarmonyChannel(chIdx).Alarm1Latching = 2;
				get_HarmonyChannel(chIdx).Alarm1Type = 1;
				get_HarmonyChannel(chIdx).Alarm2Type = 1;
				get_HarmonyChannel(chIdx).DisplayUnits = CharacterisationData.Unit.PPM;
				get_HarmonyChannel(chIdx).Alarm1Level = 0;
				get_HarmonyChannel(chIdx).Alarm2Level = 0;
				get_HarmonyChannel(chIdx).LTWA = 0;
				get_HarmonyChannel(chIdx).STWA = 0;
				get_HarmonyChannel(chIdx).BumpTestGroup = 2;
				get_HarmonyChannel(chIdx).BumpTestLimits = 5;
				get_HarmonyChannel(chIdx).SerialBumpStabiliseTime = 45;
				get_HarmonyChannel(chIdx).PIDCorrectionFactor = 1.0F;
			}

			// These per-gas values overwrite the shared defaults from the loop, so they must
			// follow it. Range also drives Channel.RequiredDP: 500 gives 0 decimals, 5 gives 2.
			get_HarmonyChannel(0).SensorID = 1006;
			get_HarmonyChannel(0).DisplayName = "CO";
			get_HarmonyChannel(0).Range = 500;
			get_HarmonyChannel(0).Alarm1Level = 30;
			get_HarmonyChannel(0).Alarm2Level = 100;
			get_HarmonyChannel(0).LTWA = 30;
			get_HarmonyChannel(0).STWA = 100;

			get_HarmonyChannel(1).SensorID = 1007;
			get_HarmonyChannel(1).DisplayName = "H2S";
			get_HarmonyChannel(1).Range = 100;
			get_HarmonyChannel(1).BumpTestLimits = 14;
			get_HarmonyChannel(1).SerialBumpStabiliseTime = 60;
			get_HarmonyChannel(1).Alarm1Level = 5;
			get_HarmonyChannel(1).Alarm2Level = 10;
			get_HarmonyChannel(1).LTWA = 5;
			get_HarmonyChannel(1).STWA = 10;

			get_HarmonyChannel(2).SensorID = 1004;
			get_HarmonyChannel(2).DisplayName = "CH4";
			get_HarmonyChannel(2).Range = 100;
			get_HarmonyChannel(2).DisplayUnits = CharacterisationData.Unit.PercentLEL;
			get_HarmonyChannel(2).Alarm1Level = 20;
			get_HarmonyChannel(2).Alarm2Level = 40;

			get_HarmonyChannel(3).SensorID = 1005;
			get_HarmonyChannel(3).DisplayName = "CO2";
			get_HarmonyChannel(3).Range = 5;
			get_HarmonyChannel(3).DisplayUnits = CharacterisationData.Unit.PercentVol;
			get_HarmonyChannel(3).Alarm1Level = 0.5F;
			get_HarmonyChannel(3).Alarm2Level = 1.0F;
			get_HarmonyChannel(3).STWA = 1.0F;
			get_HarmonyChannel(3).LTWA = 0.5F;
			get_HarmonyChannel(3).AmbientGasLevel = 0.04F;

			get_HarmonyChannel(4).SensorID = 1000;
			get_HarmonyChannel(4).DisplayName = "O2";
			get_HarmonyChannel(4).Range = 25;
			get_HarmonyChannel(4).DisplayUnits = CharacterisationData.Unit.PercentVol;
			get_HarmonyChannel(4).Alarm1Level = 19;
			get_HarmonyChannel(4).Alarm2Level = 23.5F;
			get_HarmonyChannel(4).Alarm1Type = 0;
			get_HarmonyChannel(4).SerialBumpStabiliseTime = 30;
		}

		/// <summary>
		/// For each channel 1..5, register 350 selects the channel and register 510 is then read as
		/// a 32-bit seconds value. Returns null if either transfer fails for any channel.
		/// </summary>
		public List<DateTime> GetDueDates()
		{
			List<DateTime> ret = new List<DateTime>();

			for (int i = 1; i <= 5; i++)
			{
				if (!Write(350, i))
					return null;
				if (!Read(510, 2))
					return null;
				// Two registers give four bytes, read as a 32-bit seconds count and turned into a
				// DateTime by CalcDate.
				ret.Add(AppGlobals.CalcDate(AppGlobals.Int32FromBytes(MBComms.ResultBytes, 0)));
			}

			return ret; ;
		}

		/// <summary>
		/// Writes the same due date to all five channels, then writes 1 to register 200 and polls
		/// it every 250 ms while it reads 1. Returns true only when the final status is 0; a failed
		/// SetProtect or transfer gives false.
		/// </summary>
		public bool SetDueDates(DateTime dt)
		{
			int status = 1;
			if (!SetProtect())
				return false;
			for (int i = 1; i <= 5; i++)
			{
				if (!Write(350, i))
					return false;
				if (!Write(510, AppGlobals.CalcSecs(dt), ModbusComms.IntegerType.UInt32))
					return false;
			}

			if (!Write(200, 1))
				return false;

			while (status == 1)
			{
				if (!Read(200, 1))
					return false;
				status = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
				Thread.Sleep(250);
			}
			return status == 0;
		}


		protected override bool CheckChannelBusy()
		{
			int count = 0;
			// Sleeps 100 ms per check while the ForceNVMSave state is non-zero. The count reaches
			// 26 on the 26th wait, so it gives up with false after about 2.6 s.
			while (GetProcessState(FeatureType.ForceNVMSave) != 0)
			{
				Thread.Sleep(100);
				count++;
				if (count > 25)
					return false;
			}
			return true;
		}

		/// <summary>
		/// Writes 2 to register 950 and polls until it reads 0, then repeats for 951; the second
		/// clear starts only after the first finishes, and any failed transfer returns false at
		/// once.
		/// </summary>
		public bool ClearLogs()
		{
			int res = 1;

			if (!Write(950, 2))
				return false;
			while (res != 0)
			{
				if (!Read(950, 1))
					return false;
				res = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
				Thread.Sleep(250);
			}

			if (!Write(951, 2))
				return false;
			res = 1;
			while (res != 0)
			{
				if (!Read(951, 1))
					return false;
				res = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
				Thread.Sleep(250);
			}

			return true;

		}

		public override bool AcknowledgeNotification(NotificationType t, bool bPositive)
		{
			if (t == NotificationType.PositiveSafety)
			{
				if (SetProtect() == false)
					return false;
				return Write(558, 1);
			}
			else
				return base.AcknowledgeNotification(t, bPositive);
		}
	}

}
