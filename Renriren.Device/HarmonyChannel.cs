/*
 * Moves one channel's configuration between the device and a database table. Device transfers
 * first write Index to register 350 to select the channel, then read or write several register
 * blocks in a fixed order; the database side stores a named list of properties keyed by Key.
 * Channel-specific choices depend on HarmonyBay.SensorType, so Bay must be linked before the
 * optional correction factor is read or anything is written.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using static Renriren.Device.DatabaseComms;

namespace Renriren.Device
{
	public class HarmonyChannel : Channel
	{
		#region "Properties"
		private Harmony.CharacterisationData _Characterisation = null;
		public short Index { get; set; }
		public HarmonyBay HarmonyBay { get { return (HarmonyBay)Bay; } }
		/// <summary>
		/// Created on first access through the setter, which stamps the channel index, the bay
		/// index (0 when no bay is linked), a back-reference, and then calls UpdateChannel. The bay
		/// index is captured at assignment, so relinking the bay later leaves it unchanged.
		/// </summary>
		public Harmony.CharacterisationData Characterisation
		{
			get
			{
				if (_Characterisation == null)
					Characterisation = new Harmony.CharacterisationData(Parent);
				return _Characterisation;
			}
			set
			{
				_Characterisation = value;
				_Characterisation.ChannelIndex = (short)Index;
				_Characterisation.BayIndex = (short)(Bay == null ? 0 : Bay.Index);
				_Characterisation.Channel = this;
				_Characterisation.UpdateChannel();
			}
		}

		public UInt32 LastBumpDateTime { get; set; }
		/// <summary>
		/// BumpDueDateTime and DisplayName below are aliases of the base BumpDueDate and Name, so
		/// both names share one stored value.
		/// </summary>
		public UInt32 BumpDueDateTime { get { return BumpDueDate; } set { BumpDueDate = value; } }
		public UInt32 LastCalDateTime { get; set; }
		public Int16 LastCalSuccess { get; set; }
		public string DisplayName { get { return Name; } set { Name = value; } }
		public Harmony.CharacterisationData.Unit DisplayUnits { get; set; }
		public float LogThreshold { get; set; }
		public Int16 BumpTestEnable { get; set; }
		public Int16 BumpTestGroup { get; set; }
		public Int16 FollowOnCalEnable { get; set; }
		public Int16 BumpTestLimits { get; set; }
		public UInt16 CalInterval { get; set; }
		public float PIDCorrectionFactor { get; set; }
		public float AmbientGasLevel { get; set; }
		#endregion

		public HarmonyChannel() : base(null)
		{ }
		public HarmonyChannel(Device par, int idx) : base(par)
		{
			Index = (short)idx;
		}

		public override string TableName { get { return "HarmonyChannel_Configuration"; } }

		/// <summary>
		/// Stops at the first failed read and returns false, leaving the fields parsed so far
		/// already updated.
		/// </summary>
		public override bool ReadFromDevice()
		{
			byte[] reg = new byte[2];
			AppGlobals.AddInt16ToArray(ref reg, 0, Index);

			if (!Write(350, reg))
				return false;

			// Reads 26 registers (52 bytes), but only the first 36 bytes are parsed; bytes 12 to
			// 13 are skipped.
			if (!Read(351, 26))
				return false;

			reg = MBComms.ResultBytes;

			SensorID = AppGlobals.Int16FromBytes(reg, 0);
			// The display name occupies four bytes, two registers.
			DisplayName = AppGlobals.StringFromBytes(reg, 2, 4);
			DisplayUnits = (Harmony.CharacterisationData.Unit)AppGlobals.Int16FromBytes(reg, 6);
			Range = AppGlobals.FloatFromBytes(reg, 8);
			Alarm1Level = AppGlobals.FloatFromBytes(reg, 14);
			Alarm1Type = AppGlobals.Int16FromBytes(reg, 18);
			Alarm1Latching = AppGlobals.Int16FromBytes(reg, 20);
			Alarm2Level = AppGlobals.FloatFromBytes(reg, 22);
			Alarm2Type = AppGlobals.Int16FromBytes(reg, 26);
			STWA = AppGlobals.FloatFromBytes(reg, 28);
			LTWA = AppGlobals.FloatFromBytes(reg, 32);

			if (!Read(369, 2))
				return false;

			reg = MBComms.ResultBytes;

			LogThreshold = AppGlobals.FloatFromBytes(reg, 0);

			// Thirty registers give 60 bytes; parsing starts at byte 2 and ends with CalDueDate at
			// 28.
			if (!Read(506, 30))
				return false;
			reg = MBComms.ResultBytes;

			LastBumpDateTime = AppGlobals.UInt32FromBytes(reg, 2);
			BumpDueDateTime = AppGlobals.UInt32FromBytes(reg, 6);
			BumpTestEnable = AppGlobals.Int16FromBytes(reg, 10);
			BumpStabTime = AppGlobals.Int16FromBytes(reg, 12);
			BumpTestGroup = AppGlobals.Int16FromBytes(reg, 14);
			FollowOnCalEnable = AppGlobals.Int16FromBytes(reg, 16);
			BumpTestLevel = AppGlobals.FloatFromBytes(reg, 18);
			BumpTestLimits = AppGlobals.Int16FromBytes(reg, 22);
			LastCalDateTime = AppGlobals.UInt32FromBytes(reg, 24);
			CalDueDate = AppGlobals.UInt32FromBytes(reg, 28);

			if (!Read(520, 2))
				return false;

			AmbientGasLevel = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);

			if (!Read(530, 6))
				return false;

			reg = MBComms.ResultBytes;
			// The device holds the calibration interval in seconds. For example, 15,552,000
			// divided by 86,400 gives 180 days; the all-ones default gives 49,710.
			CalInterval = Convert.ToUInt16(AppGlobals.UInt32FromBytes(reg, 0) / 86400d);
			LastCalSuccess = AppGlobals.Int16FromBytes(reg, 4);
			SerialBumpLimit = AppGlobals.Int16FromBytes(reg, 6);
			SerialBumpInterval = AppGlobals.Int16FromBytes(reg, 8);
			SerialBumpStabiliseTime = AppGlobals.Int16FromBytes(reg, 10);

			// Only T4 units hold a first calibration date. If it cannot be read it is derived from
			// the due date minus the interval, for example 180 days times 86,400 gives 15,552,000
			// seconds.
			if (Parent.Type == DeviceType.T4)
			{
				if (Read(536, 2))
					FirstCalDate = AppGlobals.UInt32FromBytes(MBComms.ResultBytes, 0);
				else
					FirstCalDate = Convert.ToUInt32(CalDueDate - (CalInterval * 60 * 60 * 24));

				//In case the value is the default 0 or 0xFFFFFFFF
				if (AppGlobals.CalcDate(FirstCalDate) < new DateTime(2015, 1, 1))
					FirstCalDate = LastCalDateTime;
			}

			if (!Read(505, 1))
				return false;

			BumpInterval = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
			// BumpLimit mirrors BumpTestLimits instead of a separate register.
			BumpLimit = BumpTestLimits;

			// The correction factor is read only when a sensor is present and a bay is linked: PID
			// bays always, pellistor bays only on T4.
			if (SensorID != 0 && Bay != null)
			{
				switch (HarmonyBay.SensorType)
				{
					case Harmony.BAYTYPE.PID:
						if (!Read(373, 2)) return false;
						PIDCorrectionFactor = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);
						break;

					case Harmony.BAYTYPE.PELLISTOR:
					case Harmony.BAYTYPE.PELLISTORLOWPOWER:
						if (Parent.Type == DeviceType.T4)
						{
							if (!Read(373, 2)) return false;
							PIDCorrectionFactor = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);
						}
						break;
				}
			}

			return true;
		}

		/// <summary>
		/// With no linked bay nothing is written and true is returned. Fields such as SensorID,
		/// Range, DisplayUnits and the serial bump values are read above but never written here.
		/// </summary>
		public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
		{
			byte[] reg = null;
			if (Bay == null)
				return true;
			if (((Harmony)Parent).SetProtect() == false)
				return false;

			if (!Write(350, (int)Index))
				return false;

			reg = new byte[4];

			// An empty bay gets a blank name, and the method stops right after writing it.
			if (HarmonyBay.SensorType == Harmony.BAYTYPE.NONE)
				AppGlobals.AddStringToArray(ref reg, 0, "");
			else
				AppGlobals.AddStringToArray(ref reg, 0, DisplayName);

			if (!Write(352, reg))
				return false;


			if (HarmonyBay.SensorType == Harmony.BAYTYPE.NONE)
				return true;

			// Twenty-two bytes, eleven registers starting at 358: alarm 1 level, type, latching,
			// alarm 2 level and type, then STWA and LTWA.
			reg = new byte[22];

			AppGlobals.AddFloatToArray(ref reg, 0, Alarm1Level, false);
			AppGlobals.AddInt16ToArray(ref reg, 4, Alarm1Type);
			AppGlobals.AddInt16ToArray(ref reg, 6, Alarm1Latching);
			AppGlobals.AddFloatToArray(ref reg, 8, Alarm2Level, false);
			AppGlobals.AddInt16ToArray(ref reg, 12, Alarm2Type);
			AppGlobals.AddFloatToArray(ref reg, 14, STWA, false);
			AppGlobals.AddFloatToArray(ref reg, 18, LTWA, false);

			if (!Write(358, reg))
				return false;

			if (!Write(369, LogThreshold))
				return false;

			switch (HarmonyBay.SensorType)
			{
				case Harmony.BAYTYPE.PID:
					if (!Write(373, PIDCorrectionFactor))
						return false;
					break;

				case Harmony.BAYTYPE.PELLISTOR:
				case Harmony.BAYTYPE.PELLISTORLOWPOWER:
					if (Parent.Type == DeviceType.T4)
						if (!Write(373, PIDCorrectionFactor))
							return false;
					break;
			}

			if (!Write(511, (int)BumpTestEnable))
				return false;

			reg = new byte[8];

			AppGlobals.AddInt16ToArray(ref reg, 0, BumpTestGroup);
			AppGlobals.AddInt16ToArray(ref reg, 2, FollowOnCalEnable);
			AppGlobals.AddFloatToArray(ref reg, 4, BumpTestLevel, false);

			if (!Write(513, reg))
				return false;

			if (!Write(520, AmbientGasLevel))
				return false;

			// The interval in days is converted back to seconds for the device, so 180 becomes
			// 15,552,000.
			if (!Write(530, (int)(Convert.ToInt32(CalInterval) * 60 * 60 * 24), ModbusComms.IntegerType.UInt32))
				return false;

			if (Parent.Type == DeviceType.T4)
			{
				reg = new byte[4];
				AppGlobals.AddUInt32ToArray(ref reg, 0, FirstCalDate);
				if (!Write(536, reg))
					return false;
			}

			return true;
		}


		public override bool ReadFromDatabase()
		{
			return GetValuesFromDatabase(Key);
		}

		/// <summary>
		/// Saves the listed properties by name; Range, the dates and Key are not in the list. Key
		/// travels as a string by reference and is read back afterwards, so an insert can update
		/// it. Returns true only on DatabaseResult.Success.
		/// </summary>
		public override bool WriteToDatabase(bool insert = false)
		{
			List<ReadWriteObject> items = new List<ReadWriteObject>();
			AddToDBList(items, "SensorID");
			AddToDBList(items, "SerialBumpLimit");
			AddToDBList(items, "SerialBumpInterval");
			AddToDBList(items, "SerialBumpStabiliseTime");
			AddToDBList(items, "DisplayName");
			AddToDBList(items, "DisplayUnits");
			AddToDBList(items, "Alarm1Level");
			AddToDBList(items, "Alarm1Type");
			AddToDBList(items, "Alarm1Latching");
			AddToDBList(items, "Alarm2Level");
			AddToDBList(items, "Alarm2Type");
			AddToDBList(items, "STWA");
			AddToDBList(items, "LTWA");
			AddToDBList(items, "LogThreshold");
			AddToDBList(items, "BumpTestEnable");
			AddToDBList(items, "BumpTestGroup");
			AddToDBList(items, "FollowOnCalEnable");
			AddToDBList(items, "BumpTestLimits");
			AddToDBList(items, "CalInterval");
			AddToDBList(items, "PIDCorrectionFactor");
			AddToDBList(items, "AmbientGasLevel");
			AddToDBList(items, "BumpTestLevel");
			string key = Key.ToString();
			DatabaseResult res = DBComms.WriteValuesToTable(TableName, items, ref key, insert, "ID");
			Key = Convert.ToInt32(key);
			return(res == DatabaseResult.Success);
		}

	}
}
