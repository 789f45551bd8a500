/*
 * Drives a fixed gas detector through Modbus registers on behalf of the Fixed base class. IQ maps
 * feature requests to register addresses, turns status words into status and notification lists,
 * and in GetIDData creates or drops display and sensor child devices according to the state words
 * that OperationalData last read. The nested data classes read register blocks and slice
 * MBComms.ResultBytes by byte offset. ConfigurationData writes its blocks between a section open
 * and a polled close. LoggingData uses background workers to read the event log, follow a seek and
 * store rows in the database. Many calls skip the device when IsVirtual is set.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data.OleDb;
using System.Linq;
using System.Text;
using static Renriren.Device.ModbusComms;

namespace Renriren.Device
{
	/// <summary>
	/// Keeps the base data holders typed as the nested IQ classes and owns two optional child
	/// devices, a display and a sensor. The factory calls in GetIDData build both children, passing
	/// this device as the first argument.
	/// </summary>
	public class IQ : Fixed
	{
		/// <summary>
		/// Null until GetIDData sees StateDisplay equal to 4, and reset to null whenever it sees
		/// any other value. The Language property and the ChangeLanguage feature both depend on it.
		/// </summary>
		private IQDisplay _IQDisplay = null;
		/// <summary>
		/// Casts the base Configuration holder. InitData stores an IQ.ConfigurationData there, so
		/// the cast holds for objects set up through InitData; the other IQ-prefixed data accessors
		/// work the same way.
		/// </summary>
		public IQ.ConfigurationData IQConfiguration 
		{
			get { return (IQ.ConfigurationData)this.Configuration; }
		}

		public IQ.IdentificationData IQIdentification
		{
			get { return (IQ.IdentificationData)this.Identification; }
		}

		public IQ.LoggingData IQLogging
		{
			get { return (IQ.LoggingData)this.Logging; }
		}

		public IQ.OperationalData IQOperational
		{
			get { return (IQ.OperationalData)this.Operational; }
		}

		/// <summary>
		/// Goes through the Language override below, so this is null whenever no display child
		/// exists. The cast passes that null through unchanged.
		/// </summary>
		public IQDisplay.LanguageData IQLanguage
		{
			get { return (IQDisplay.LanguageData)this.Language; }
		}

		public IQDisplay IQDisplay
		{
			get { return _IQDisplay; }
		}

		/// <summary>
		/// Typed as Fixed because GetIDData may store either an IQSensor or an IRmaxIModule here.
		/// GetIDData clears it when StateSensor is not 4. AcknowledgeNotification clears it after a
		/// sensor-change answer, and GetNotifications clears it when a sensor notification bit is
		/// seen. After any of these, the next GetIDData call builds it again.
		/// </summary>
		private Fixed _IQSensor = null;

		public Fixed IQSensor
		{
			get { return _IQSensor; }
		}

		/// <summary>
		/// Raised from GetNotifications, with null event arguments, each time WaitingSensorAction
		/// ends a poll with a different value than it started with.
		/// </summary>
		public event EventHandler<SensorChangedEventArgs> SensorChangedEvent;

		/// <summary>
		/// GetNotifications clears this at the start of each poll. It sets it again only if the
		/// SensorChanged or SensorMissingOrInvalid bit is present, so the flag reflects the latest
		/// poll alone.
		/// </summary>
		public bool WaitingSensorAction { get; set; } = false;

		public override bool AllowDBConfigurations => true;

		public string GasName1 { get; set; } = "";
		public string GasName2 { get; set; } = "";
		public string GasName3 { get; set; } = "";
		public string GasUnit1 { get; set; } = "";
		public string GasUnit2 { get; set; } = "";
		public string GasUnit3 { get; set; } = "";
		public float GasRange1 { get; set; } = 0;
		public float GasRange2 { get; set; } = 0;
		public float GasRange3 { get; set; } = 0;

		/// <summary>
		/// The language data lives on the display child. Without one, the getter returns null and
		/// the setter discards the value.
		/// </summary>
		public override Device.LanguageData Language
		{
			get
			{
				if (_IQDisplay == null) return null;
				return _IQDisplay.Language;
			}
			set
			{
				if (_IQDisplay != null)
				{
					_IQDisplay.Language = value;
				}
			}
		}

		/// <summary>
		/// The type is fixed and assignments are ignored. ConfigurationData's constructor compares
		/// the parent's Type with this value, so changing it would make that constructor throw.
		/// </summary>
		public override DeviceType Type
		{
			get { return DeviceType.XgardIQ; }
			set { }
		}

		/// <summary>
		/// Features handled by the main board return true unconditionally, and the relay features
		/// follow the relay module flag from the last identification read. Calibration-type
		/// features are passed to the sensor child and are false without one, while the two bump
		/// types need only a sensor to exist. Example: FieldCal with no sensor returns false; with
		/// a sensor it returns whatever that sensor's SupportsFeature gives.
		/// </summary>
		public override bool SupportsFeature(FeatureType feature)
		{
			switch (feature)
			{
				case FeatureType.EventLogging:
				case FeatureType.ZeroTrim:
				case FeatureType.SpanAdjust:
				case FeatureType.AOutZero:
				case FeatureType.AOutCal:
				case FeatureType.Ramp:
				case FeatureType.AOutType:
				case FeatureType.UILock:
				case FeatureType.Bootloader:
					return true;
				case FeatureType.AlarmRelay:
				case FeatureType.FaultRelay:
					return IQIdentification.ModuleRelay;
				case FeatureType.ChangeLanguage:
					return _IQDisplay != null;
				case FeatureType.FieldZero:
				case FeatureType.FieldCal:
				case FeatureType.ProdZero:
				case FeatureType.ProdCal:
				case FeatureType.PellistorSaver:
				case FeatureType.CrossCalSelection:
					if (_IQSensor == null) return false;
					return _IQSensor.SupportsFeature(feature);
				case FeatureType.SpeedyBump:
				case FeatureType.SmartBump:
					return _IQSensor != null;
				default:
					return false;
			}
		}

		/// <summary>
		/// Constant 10000; EnterBootloaderMode writes to the register directly above it.
		/// </summary>
		protected override int? PrivateMapAddress
		{
			get { return 10000; }
		}

		public IQ() : this(null) { }

		/// <summary>
		/// A null factory is replaced by a new DeviceFactory, so both constructors leave Factory
		/// set.
		/// </summary>
		public IQ(IDeviceFactory factory)
		{
			if (factory == null)
				Factory = new DeviceFactory();
			else
				Factory = factory ;
		}

		/// <summary>
		/// Creates the four nested holders that the IQ-prefixed properties cast back. Logging
		/// receives the device as Fixed because LoggingData's constructor takes a Fixed.
		/// </summary>
		protected override void InitData(Device dev)
		{
			Configuration = new ConfigurationData(dev);
			Identification = new IdentificationData(dev);
			Logging = new LoggingData((Fixed)dev);
			Operational = new OperationalData(dev);
		}

		/// <summary>
		/// Reads identification first because the sensor branch below tests
		/// IQIdentification.SensorType. It then reads operational data so that StateDisplay and
		/// StateSensor are current. The return value reflects only the identification read, or the
		/// base call when virtual; the operational and configuration reads do not affect it.
		/// </summary>
		public override bool GetIDData()
		{
			bool b = false;
			if (IsVirtual)
			{
				b = base.GetIDData();
			}
			else
			{
				b = IQIdentification.ReadFromDevice();
				IQOperational.ReadFromDevice();
				IQConfiguration.ReadFromDevice();
			}
			// Only a StateDisplay of exactly 4 keeps or creates the display child, and any other
			// value drops it. An existing child is reused, so its configuration and language are
			// read only when it is first created.
			if (IQOperational.StateDisplay == 4)
			{
				if (_IQDisplay == null)
				{
					if (IsVirtual)
					{
						// Virtual children are loaded from the same file name as this device.
						_IQDisplay = (IQDisplay)Factory.GetDevice<IQDisplay>(FileName);
					}
					else
					{
						// The display child is requested with this device and the arguments 2,
						// 8500 and 121. Its configuration and language are then loaded at once.
						_IQDisplay = (IQDisplay)Factory.GetDevice<IQDisplay>(this, 2, 8500, 121);
						_IQDisplay.IQDisplayConfiguration.ReadFromDevice();
						_IQDisplay.IQLanguage.ReadFromDevice();
					}
				}
			}
			else
			{
				_IQDisplay = null;
			}
			// The same rule applies to the sensor: a StateSensor of 4 keeps or creates it, and
			// anything else drops it.
			if (IQOperational.StateSensor == 4)
			{
				if (_IQSensor == null)
				{
					if (IsVirtual)
					{
						_IQSensor = (IQSensor)Factory.GetDevice<IQSensor>(FileName);
					}
					else if (IQIdentification.SensorType == (int)IQ.SENSOR_TECH.IRMAX_IMODULE)
					{
						// An IRMAX_IMODULE sensor type gets an IRmaxIModule child with no
						// characterisation read here. Other types get an IQSensor whose
						// characterisation is read straight away. Both use the arguments 1, 8000
						// and 121.
						_IQSensor = Factory.GetDevice<IRmaxIModule>(this, 1, 8000, 121);
					}
					else
					{
						_IQSensor = Factory.GetDevice<IQSensor>(this, 1, 8000, 121);
						_IQSensor.Characterisation.ReadFromDevice();
					}
				}

			}
			else
			{
				_IQSensor = null;
			}
			return b;
		}

		/// <summary>
		/// Virtual devices reload operational values from the database. Real devices reread every
		/// operational register block, so the result is false if any of the five reads fails.
		/// </summary>
		public override bool GetMainOutput()
		{
			if (IsVirtual)
			{
				return (IQOperational.ReadFromDatabase());
			}
			else
			{
				return IQOperational.ReadFromDevice();
			}
		}

		/// <summary>
		/// Each feature maps to one 16-bit register that receives the state code as given. Unlisted
		/// features write nothing and return false, and virtual devices return true without
		/// writing.
		/// </summary>
		public override bool SetProcessState(FeatureType type, ushort state)
		{
			if (IsVirtual) return true;

			bool b = false;

			switch (type)
			{
				case FeatureType.AOutZero:
					b = Write(3505, state, IntegerType.UInt16);
					break;
				case FeatureType.AOutCal:
					b = Write(3507, state, IntegerType.UInt16);
					break;
				case FeatureType.SpanAdjust:
					b = Write(3500, state, IntegerType.UInt16);
					break;
				case FeatureType.ZeroTrim:
					b = Write(3498, state, IntegerType.UInt16);
					break;
				case FeatureType.Ramp:
					b = Write(3503, state, IntegerType.UInt16);
					break;
				case FeatureType.AlarmRelay:
					b = Write(4003, state, IntegerType.UInt16);
					break;
				case FeatureType.FaultRelay:
					b = Write(4004, state, IntegerType.UInt16);
					break;
				case FeatureType.FieldZero:
					b = Write(3001, state, IntegerType.UInt16);
					break;
				case FeatureType.FieldCal:
					b = Write(3004, state, IntegerType.UInt16);
					break;
				case FeatureType.ProdZero:
					b = Write(3002, state, IntegerType.UInt16);
					break;
				case FeatureType.ProdCal:
					b = Write(3005, state, IntegerType.UInt16);
					break;
				case FeatureType.InhibitAOut:
					b = Write(3008, state, IntegerType.UInt16);
					break;
				case FeatureType.EventLogging:
					b = Write(7505, state, IntegerType.UInt16);
					break;
				// Speedy and smart bump share register 3019, and the value carries the bump type:
				// a speedy request turns 2 into 1, and a smart request turns 1 into 2. Example:
				// SmartBump with state 1 writes 2; any other state, such as 0, passes through
				// unchanged.
				case FeatureType.SpeedyBump:
					if (state == 2) state = 1;
					b = Write(3019, state, IntegerType.UInt16);
					break;
				case FeatureType.SmartBump:
					if (state == 1) state = 2;
					b = Write(3019, state, IntegerType.UInt16);
					break;
				case FeatureType.AOutType:
					b = Write(3509, state, IntegerType.UInt16);
					break;
				case FeatureType.PositiveSafety:
					b = Write(4250, state, IntegerType.UInt16);
					break;
				case FeatureType.CrossCalSelection:
					b = Write(3000, state, IntegerType.UInt16);
					break;
				case FeatureType.PellistorSaver:
					b = Write(3007, state, IntegerType.UInt16);
					break;
				case FeatureType.UILock:
					b = Write(4255, state, IntegerType.UInt16);
					break;
				default:
					break;
			}

			return b;
		}

		/// <summary>
		/// Writes val as a 32-bit float produced by Convert.ToSingle, which throws if val cannot be
		/// converted. Field and production calibration share register 3003, the same register
		/// GetProcessValue reads for both. Unlisted features return false, and virtual devices
		/// return true without writing.
		/// </summary>
		public override bool SetProcessValue(FeatureType type, object val)
		{
			if (IsVirtual) return true;

			bool b = false;

			switch (type)
			{
				case FeatureType.AOutZero:
					b = Write(3506, Convert.ToSingle(val));
					break;
				case FeatureType.AOutCal:
					b = Write(3508, Convert.ToSingle(val));
					break;
				case FeatureType.ZeroTrim:
					b = Write(3499, Convert.ToSingle(val));
					break;
				case FeatureType.SpanAdjust:
					b = Write(3501, Convert.ToSingle(val));
					break;
				case FeatureType.Ramp:
					b = Write(3502, Convert.ToSingle(val));
					break;
				case FeatureType.FieldCal:
				case FeatureType.ProdCal:
					b = Write(3003, Convert.ToSingle(val));
					break;
				default:
					break;
			}

			return b;
		}

		/// <summary>
		/// Returns a boxed value, or null when the read fails or the feature is not listed. The
		/// bump features return the 16-bit value at 3021 as a ushort. The others read two registers
		/// and decode a float, so callers must unbox to the matching type.
		/// </summary>
		public override object GetProcessValue(FeatureType type)
		{
			object b = null;

			switch (type)
			{
				case FeatureType.SpeedyBump:
				case FeatureType.SmartBump:
					if (Read(3021, 1))
						b = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
					break;
				case FeatureType.ZeroTrim:
					// Reads 3499 for ZeroTrim, where SetProcessValue writes it, and 3501 for
					// SpanAdjust. The read and write addresses are the same.
					if (Read(3499, 2))
						b = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);
					break;
				case FeatureType.SpanAdjust:
					if (Read(3501, 2))
						b = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);
					break;
				case FeatureType.FieldCal:
				case FeatureType.ProdCal:
					if (Read(3003, 2))
						b = AppGlobals.FloatFromBytes(MBComms.ResultBytes, 0);
					break;
				default:
					break;
			}
			
			return b;			
		}

		/// <summary>
		/// A result of 255 marks a state that could not be read or a feature with no state
		/// register, while virtual devices report 0. ZeroTrim and SpanAdjust report 0 without
		/// reading.
		/// </summary>
		public override ushort GetProcessState(FeatureType type)
		{
			ushort b = 255;
			if (IsVirtual) return 0;
			switch (type)
			{
				case FeatureType.AOutZero:
					if (Read(3505, 1))
						b = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
					break;
				case FeatureType.AOutCal:
					if (Read(3507, 1))
						b = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
					break;
				case FeatureType.ZeroTrim:
					b = 0;
					break;
				case FeatureType.SpanAdjust:
					b = 0;
					break;
				case FeatureType.FieldZero:
					// The four zero and calibration states come from one 8-register read at 3000,
					// which gives 16 bytes; byte offset n is register 3000 + n/2. FieldZero at
					// offset 2 is therefore register 3001, ProdZero at 4 is 3002, FieldCal at 8 is
					// 3004 and ProdCal at 10 is 3005, the registers SetProcessState writes. Offset
					// 14 (register 3007) fills StateTimeout.
					if (Read(3000, 8))
					{
						b = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 2);
						StateTimeout = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 14);
					}
					break;
				// These features have no state read here and return 255.
				case FeatureType.FieldZeroWBG:
					break;
				case FeatureType.FieldCal:
					if (Read(3000, 8))
					{
						b = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 8);
						StateTimeout = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 14);
					}
					break;
				case FeatureType.ProdZero:
					if (Read(3000, 8))
					{
						b = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 4);
						StateTimeout = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 14);
					}
					break;
				case FeatureType.ProdCalFast:
					break;
				case FeatureType.ProdCal:
					if (Read(3000, 8))
					{
						b = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 10);
						StateTimeout = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 14);
					}
					break;
				case FeatureType.InhibitAOut:
					break;
				case FeatureType.FlashBump:
					break;
				case FeatureType.SpeedyBump:
				case FeatureType.SmartBump:
					// By the same offset rule, register 3019 holds the bump state and register
					// 3020 holds its timeout.
					if (Read(3019, 2))
					{
						b = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
						StateTimeout = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 2);
					}
					break;
				case FeatureType.AOutType:
					if (Read(3509, 1))
						b = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
					break;
				case FeatureType.UILock:
					if (Read(4255, 1))
						b = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
					break;
				default:
					break;
			}

			return b;
		}

		/// <summary>
		/// Null and AppGlobals.BaseDate both become DateTime.Now, so a caller wanting the current
		/// time may pass either. The time goes to register 2000 as a 32-bit count from
		/// AppGlobals.CalcSecs. Convert.ToUInt32 throws OverflowException if that count is negative
		/// or above uint.MaxValue.
		/// </summary>
		public override bool SetDateTime(DateTime? dt)
		{
			if (!(dt.HasValue))
				dt = AppGlobals.BaseDate;
			if (IsVirtual) return true; 
			bool b = false;
			if (dt == AppGlobals.BaseDate)
				dt = DateTime.Now;
			if (IsVirtual) return true;
			uint t = Convert.ToUInt32(AppGlobals.CalcSecs(dt.Value));
			b = Write(2000, (int)t, IntegerType.UInt32);

			return b;
		}

		/// <summary>
		/// Falls back to the local clock for virtual devices and when the two-register read fails.
		/// In that case the result cannot be told apart from a time read from the device.
		/// </summary>
		public override DateTime GetDateTime()
		{
			DateTime b = DateTime.Now;
			if (!IsVirtual)
			{
				if (Read(2000, 2))
				{
					byte[] t = MBComms.ResultBytes;
					uint d = AppGlobals.UInt32FromBytes(t, 0);
					b = AppGlobals.CalcDate(d);
				}
			}

			return b;
		}

		/// <summary>
		/// Uses the Status word from the last OperationalData read and does not read the device
		/// itself. GetNotifications refreshes that word before calling this.
		/// </summary>
		public override Status GetOverallStatus()
		{
			return (Status)(IQOperational.Status);
		}

		/// <summary>
		/// Returns an empty list for a virtual device or a failed operational read. Otherwise,
		/// three whole-value entries come first, followed by the entries that ProcessStateBitData
		/// derives from each status word.
		/// </summary>
		public override List<StatusData> GetStatusData()
		{
			List<StatusData> slist = new List<StatusData>();
			if (!IsVirtual)
			{
				if (IQOperational.ReadFromDevice())
				{
					slist.Add(new StatusData(IQOperational.Status, StatusData.StatusCategory.IQ_InstrumentStatus));
					slist.Add(new StatusData(IQOperational.Alarm1State, StatusData.StatusCategory.IQ_Alarm1State));
					slist.Add(new StatusData(IQOperational.Alarm2State, StatusData.StatusCategory.IQ_Alarm2State));
					ProcessStateBitData(ref slist, IQOperational.Status1, StatusData.StatusCategory.IQ_Aggregated1);
					ProcessStateBitData(ref slist, IQOperational.Status2, StatusData.StatusCategory.IQ_Aggregated2);
					ProcessStateBitData(ref slist, IQOperational.MainStatus1, StatusData.StatusCategory.IQ_Main1);
					ProcessStateBitData(ref slist, IQOperational.MainStatus2, StatusData.StatusCategory.IQ_Main2);
					ProcessStateBitData(ref slist, IQOperational.SensorStatus1, StatusData.StatusCategory.IQ_Sensor1);
					ProcessStateBitData(ref slist, IQOperational.SensorStatus2, StatusData.StatusCategory.IQ_Sensor2);
					ProcessStateBitData(ref slist, IQOperational.DisplayStatus1, StatusData.StatusCategory.IQ_Display1);
					ProcessStateBitData(ref slist, IQOperational.DisplayStatus2, StatusData.StatusCategory.IQ_Display2);
					ProcessStateBitData(ref slist, IQOperational.PositiveSafety, StatusData.StatusCategory.IQ_PositiveSafety);
					// Positive safety entries whose Bit exceeds POSITIVE_SAFETY.MAX (14) are
					// dropped. They are gathered first and removed afterwards, because removing
					// from a List inside its own foreach throws InvalidOperationException.
					List<StatusData> tRem = new List<StatusData>();
					foreach (StatusData s in slist)
					{
						if (s.Category == StatusData.StatusCategory.IQ_PositiveSafety)
						{
							if (s.Bit > (int)POSITIVE_SAFETY.MAX) tRem.Add(s);
						}
					}
					foreach (StatusData r in tRem)
					{
						slist.Remove(r);
					}
				}
			}
			return slist;
		}

		/// <summary>
		/// Delegates to the sensor child, so GetIDData must have created it first; a null _IQSensor
		/// throws NullReferenceException. On success, sensors other than IRMAX_IMODULE also get
		/// their FieldCal process info set through an IQSensor cast. On a real device, GetIDData
		/// stores an IQSensor for exactly those types.
		/// </summary>
		public override bool SetGasCharacterisation(int id, BackgroundWorker thread = null)
		{
			if (_IQSensor.SetGasCharacterisation(id, thread) == false) return false;
			if (IQIdentification.SensorType != (int)SENSOR_TECH.IRMAX_IMODULE)
			{
				((IQSensor)_IQSensor).SetCalProcessInfo(FeatureType.FieldCal, "Detectors Pro",true);
			}
			return true;
		}

		public override bool SetGasCharacterisation(CharacterisationData charData, BackgroundWorker thread = null)
		{
			return _IQSensor.SetGasCharacterisation(charData, thread);
		}

		/// <summary>
		/// Returns true without writing for BumpDue, CalDue and unlisted types. For SensorChanged,
		/// the answer goes to register 3018 as 1 to accept or 2 to reject.
		/// </summary>
		public override bool AcknowledgeNotification(NotificationType t,bool bPositive)
		{
			bool b = true;
			switch (t)
			{
				case NotificationType.AlarmLatched:
					b = Write(4000, 1, IntegerType.UInt16);
					break;
				case NotificationType.SensorChanged:
					b = Write(3018, bPositive ? 1 : 2, IntegerType.UInt16);
					// After an accept, StateSensorSub (register 2501, the second word of the 2500
					// block) is polled every 100 ms until it reads 3 or 21 reads have been made,
					// about 2.1 s. A failed read returns false at once. Reaching the limit does
					// not change the result, which stays the outcome of the write.
					if (bPositive)
					{
						int tChange = -1;
						int cnt = 0;
						do
						{
							System.Threading.Thread.Sleep(100);
							if (!Read(2501, 1)) return false;
							tChange = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
							cnt++;
						} while (!(tChange == 3 || cnt > 20));
					}
					// Drops the sensor child and rereads identification and configuration, so the
					// next GetIDData builds a child for the sensor now fitted. The outcomes of
					// these reads do not affect the return value.
					_IQSensor = null;
					IQIdentification.ReadFromDevice();
					IQConfiguration.ReadFromDevice();
					break;
				case NotificationType.PellistorRestart:
					b = Write(3007, 0, IntegerType.UInt16);
					break;
				case NotificationType.PositiveSafety:
					b = Write(4250, 1, IntegerType.UInt16);
					break;
				case NotificationType.BumpDue:
					break;
				case NotificationType.CalDue:
					break;
				default:
					break;
			}
			return b;
		}

		/// <summary>
		/// Builds the notification list from the Notifications word, the alarm states and the
		/// overall status, all from one operational read. That read is skipped when virtual, so the
		/// last stored values are used. Categories are 3 for due dates, 2 for acknowledgeable
		/// events, and 1 for the cal nag and a missing or invalid sensor; unlisted bits get 0.
		/// </summary>
		public override List<NotificationData> GetNotifications()
		{
			List<NotificationData> nlist = new List<NotificationData>();
			if(!IsVirtual) IQOperational.ReadFromDevice();

			List<StatusData> tlist = new List<StatusData>();
			bool calDue = false;
			// The flag's value before this poll is kept so that a change in either direction can
			// be detected at the end.
			bool startingWithSensorAction = WaitingSensorAction;
			ProcessStateBitData(ref tlist, IQOperational.Notifications, StatusData.StatusCategory.None);
			WaitingSensorAction = false;
			foreach (StatusData sd in tlist)
			{
				NotificationType t = (NotificationType)sd.Bit;
				int cat = 0;
				switch (t)
				{
					case NotificationType.CalDue:
						calDue = true;
						cat = 3;
						break;
					case NotificationType.BumpDue:
						cat = 3;
						break;
					case NotificationType.AlarmLatched:
					case NotificationType.PellistorRestart:
					case NotificationType.PositiveSafety:
						cat = 2;
						break;
					case NotificationType.SensorChanged:
						cat = 2;
						WaitingSensorAction = true;
						// Dropping the child here lets the GetIDData call at the end rebuild it
						// for whatever sensor the device now reports.
						_IQSensor = null;
						break;
					case NotificationType.CalNag:
						cat = 1;
						break;
					case NotificationType.SensorMissingOrInvalid:
						cat = 1;
						WaitingSensorAction = true;
						_IQSensor = null;
						break;
					default:
						break;
				}
				nlist.Add(new NotificationData(this, t, cat));
			}
			// Either alarm state above 0 adds one InAlarm entry.
			if (IQOperational.Alarm1State > 0 || IQOperational.Alarm2State > 0) nlist.Add(new NotificationData(this, NotificationType.InAlarm, (int)NotificationListType.AlarmNotification));
			// When CalDue is present, the first CalNag entry is removed. The loop stops after that
			// one removal, so the count taken before it stays valid.
			if (calDue)
			{
				int cnt = nlist.Count;
				for (int i = 0; i < cnt; i++)
				{
					if (nlist[i].Type == NotificationType.CalNag)
					{
						nlist.RemoveAt(i);
						break;
					}
				}
			}
			// Warning adds InWarning and Fault adds InFault under the alarm list type; OK and Nag
			// add nothing.
			switch (GetOverallStatus())
			{
				case Status.OK:
					break;
				case Status.Nag:
					break;
				case Status.Warning:
					nlist.Add(new NotificationData(this, NotificationType.InWarning, (int)NotificationListType.WarningNotification));
					break;
				case Status.Fault:
					nlist.Add(new NotificationData(this, NotificationType.InFault, (int)NotificationListType.AlarmNotification));
					break;
				default:
					break;
			}
			// Example: a poll that first sees SensorChanged turns the flag from false to true, so
			// identification is reread and SensorChangedEvent fires. The next poll without the bit
			// turns it back to false and does both again.
			if (startingWithSensorAction != WaitingSensorAction)
			{
				GetIDData();
				if (SensorChangedEvent != null) SensorChangedEvent(this, null);
			}
			return nlist;
		}

		/// <summary>
		/// The base call runs first, and then Identifier is overwritten with a fixed name.
		/// </summary>
		public override void InitVirtual(String _filename, IDatabaseConnectionFactory dbFactory = null)
		{
			base.InitVirtual(_filename, dbFactory);
			Identifier = "XgardIQ";
		}

		/// <summary>
		/// The code argument goes through Convert.ToUInt32, so any convertible value is accepted.
		/// It is packed into four bytes and written in one block to register 10001.
		/// </summary>
		public override bool EnterBootloaderMode(object code)
		{
			uint c = Convert.ToUInt32(code);
			byte[] b = new byte[4];
			AppGlobals.AddUInt32ToArray(ref b, 0, c, false);
			return Write(10001, b);
		}

		/// <summary>
		/// States reported for an event log seek. bgwSeek_DoWork keeps polling while the device
		/// reports SEEK_BUSY.
		/// </summary>
		public enum SEEK_STATE
		{
			OK,
			IN_STARTUP,
			READ_BUSY,
			IN_SEEK,
			SEEK_BUSY,
			ERASE_BUSY
		}

		/// <summary>
		/// Values stored in SaveResult. This code sets the negative ones itself without reading the
		/// device. Values 0 and 1 are read back after a section close, and CloseSection keeps
		/// polling while the value is BUSY.
		/// </summary>
		public enum CONFIG_RESULT
		{
			TIME_FAIL = -6,
			LANG_FAIL = -5,
			GAS_FAIL = -4,
			CONFIG_FAIL = -3,
			NO_SECTIONS = -2,
			INTERNAL_ERROR = -1,
			OK = 0,
			BUSY = 1,
			ALREADY_OPEN = 2,
			WRITE_ERROR = 3,
			DATA_INCOMPLETE = 4
		}

		public enum ConfigLastError
		{
			ReadError = -1,
			SectionOK,          //  0   Last requested action occurred without error
			SectionBusy,        //  1   Configuration save is currently going on in background
			SectionNotOpen,     //  2   Attempt to save when section has not been open
			SectionCRCError,    //  3   Header CRC does not match
			SectionSelectionInvalid,    //  4   Non-existant section specified
			SectionAlreadyOpen, //  5   Attemt has been made to open a section already ope
			SectionIllegalDataValue,    //  6   Data in block is not valid
			SectionInternalDataFault,   //  7   Data in block does not match test values
			SectionIllegalAddress       //  8   Requested memory block address out of range
		}

		/// <summary>
		/// The enum value is the code stored in ConfigurationData.MBBaudRate, and BaudRateDict
		/// turns it into bits per second.
		/// </summary>
		public enum BAUD_RATE
		{
			RATE0_9600 = 0,
			RATE1_14400 = 1,
			RATE2_19200 = 2,
			RATE3_28800= 3,
			RATE4_38400 = 4
		}

		/// <summary>
		/// CloseSection uses this after a Comms write; for example, an MBBaudRate of 4 gives 38400.
		/// A code missing from the table, such as 5, makes the indexer throw KeyNotFoundException.
		/// </summary>
		public static readonly Dictionary<BAUD_RATE, int> BaudRateDict =
			new Dictionary<BAUD_RATE, int>()
			{
				{ BAUD_RATE.RATE0_9600, 9600 },
				{ BAUD_RATE.RATE1_14400, 14400 },
				{ BAUD_RATE.RATE2_19200, 19200 },
				{ BAUD_RATE.RATE3_28800, 28800 },
				{ BAUD_RATE.RATE4_38400, 38400 }
			};

		/// <summary>
		/// Carries no data, and GetNotifications raises SensorChangedEvent with null rather than an
		/// instance.
		/// </summary>
		public class SensorChangedEventArgs : EventArgs
		{
			public SensorChangedEventArgs()
			{
			}
		}

		/// <summary>
		/// Holds the configuration register image. ReadFromDevice fills it block by block, and
		/// WriteToDevice writes back the blocks for each selected SectionID.
		/// </summary>
		public class ConfigurationData : Fixed.ConfigurationData
		{
			public ConfigurationData() : base(null) { }

			/// <summary>
			/// Throws IncorrectDeviceException for a parent whose Type differs from the one IQ
			/// reports. The parameterless constructor passes null to the base and skips this check.
			/// </summary>
			public ConfigurationData(Device par) : base(par)
			{
				if (par.Type != DeviceType.XgardIQ)
					throw new IncorrectDeviceException();
			}

			/// <summary>
			/// Codes that callers put in the sections list given to WriteToDevice. The trailing
			/// aliases reuse earlier values, so every Section_Channel_ name equals Alarm (4) and
			/// selects the alarm block. WriteToDevice acts on UID, Production, PCBTrace, Misc,
			/// AnalogueOut, Alarm, Calibration and Comms; the remaining codes select nothing there.
			/// </summary>
			public enum SectionID
			{
				Production =	0,
				Misc =			1,
				Gas =			2,
				AnalogueOut =	3,
				Alarm =			4,
				Calibration =	5,
				Comms =			6,
				Time =			7,
				Display =		8,
				Language =		9,
				UID =			10,
				PCBTrace =		11,
				Header = Production, Section_Operation = Misc, Section_Information = Misc, Section_Fault = AnalogueOut,
				Section_Channel_WEL = Alarm, Section_Channel_LEL = Alarm, Section_Channel_TOX = Alarm, Section_Channel_O2 = Alarm, Section_Channel_CO2 = Alarm
			}

			public override string TableName
			{
				get { return "IQ_Configuration"; }
			}

			/// <summary>
			/// Read-only and taken from the parent's DeviceKey on each access.
			/// </summary>
			[DatabaseField(true)]
			public int ID { get { return Parent.DeviceKey; } }
			public ushort ConfigIssue { get; set; } = 0;
			[DatabaseField(false)]
			public string Identification { get; set; } = "XgardIQ Gas Detector";
			public int ProdDateManufacture { get; set; }
			public uint ProdHARTID { get; set; }
			public ushort ProdHARTEnable { get; set; }
			public uint SensorUIDConfigured { get; set; }
			[DatabaseField(false)]
			public ushort ActionOnSensorChange { get; set; } = 0;
			[DatabaseField(false)]
			public ushort ZeroSuppression { get; set; } = 0;
			/// <summary>
			/// The value is stored on the parent, not here. ReadFromDevice updates it through
			/// Parent.GasName, and the Misc block written by WriteToDevice takes it from there.
			/// </summary>
			[DatabaseField(false)]
			public String GasName1
			{
				get { return Parent.GasName; }
				set { Parent.GasName = value; }
			}
			[DatabaseField(false)]
			public String GasUnit1
			{
				get { return Parent.Unit; }
				set { Parent.Unit = value; }
			}
			[DatabaseField(false)]
			public ushort FaultRelayWhenInhibit { get; set; } = 0;
		    [DatabaseField(false)]
		    public float SignalRange { get; set; } = (float)100.0;
			[DatabaseField(false)]
			public ushort FaultLevel { get; set; } = 0;
			[DatabaseField(false)]
			public ushort WarningLevel { get; set; } = 1;
			[DatabaseField(false)]
			public ushort InhibitLevel { get; set; } = 3;
			[DatabaseField(false)]
			public ushort PowerOnInhibitLevel { get; set; } = 2;
			[DatabaseField(false)]
			public float ZeroLimit { get; set; } = (float)4.0;
		    [DatabaseField(false)]
		    public ushort AOutMode { get; set; } = 2;
			[DatabaseField(false)]
			public float Alarm1OnThreshold { get; set; } = (float)20.0;
			[DatabaseField(false)]
			public ushort Alarm1Polarity { get; set; } = 1;
			[DatabaseField(false)]
			public ushort Alarm1Latching { get; set; } = 1;
			[DatabaseField(false)]
			public ushort Alarm1RelayState { get; set; } = 1;
			[DatabaseField(false)]
			public float Alarm1OffThreshold { get; set; } = (float)15.0;
			[DatabaseField(false)]
			public ushort Alarm1OnDelay { get; set; } = 0;
			[DatabaseField(false)]
			public ushort Alarm1OffDelay { get; set; } = 0;
			[DatabaseField(false)]
			public float Alarm2OnThreshold { get; set; } = (float)40.0;
			[DatabaseField(false)]
			public ushort Alarm2Polarity { get; set; } = 1;
			[DatabaseField(false)]
			public ushort Alarm2Latching { get; set; } = 1;
			[DatabaseField(false)]
			public ushort Alarm2RelayState { get; set; } = 1;
			[DatabaseField(false)]
			public float Alarm2OffThreshold { get; set; } = (float)35.0;
			[DatabaseField(false)]
			public ushort Alarm2OnDelay { get; set; } = 0;
			[DatabaseField(false)]
			public ushort Alarm2OffDelay { get; set; } = 0;
			[DatabaseField(false)]
			public uint CalDueInterval { get; set; } = 15552000u;
			[DatabaseField(false)]
			public uint CalNagInterval { get; set; } = 12960000u;
			[DatabaseField(false)]
			public ushort BumpTestResponseTimeout { get; set; } = 60;
			[DatabaseField(false)]
			public ushort BumpTestTime { get; set; } = 60;
			[DatabaseField(false)]
			public float SmartBumpLower { get; set; } = (float)48.0;
			[DatabaseField(false)]
			public float SmartBumpUpper { get; set; } = (float)52.0;
			[DatabaseField(false)]
			public uint BumpDueInterval { get; set; } = 2592000u;
			[DatabaseField(false)]
			public ushort BumpDueAction { get; set; } = 1;
			public float NominalSmartBumpLevel { get; set; } = 0;
			[DatabaseField(false)]
			public ushort CalDueAction { get; set; } = 2;
			[DatabaseField(false)]
			public ushort HARTAddress { get; set; } = 1;
			[DatabaseField(false)]
			public ushort HARTLoopMode { get; set; } = 0;
			[DatabaseField(false)]
			public ushort MBAddress { get; set; } = 1;
			[DatabaseField(false)]
			public ushort MBBaudRate { get; set; } = 4;
			[DatabaseField(false)]
			public ushort MBParity { get; set; } = 0;
			[DatabaseField(false)]
			public ushort MBDelay { get; set; } = 25;
			public String ProdSerial { get; set; } = "";
			public String InstrumentPartCode { get; set; } = "";
			public String CertificationCode { get; set; } = "";
			public String IncrementingSerialNumber { get; set; } = "";
			public String PCBTraceNumber { get; set; } = "";
			public String ProgrammingTraceNumber { get; set; } = "";

			/// <summary>
			/// An empty sections list fails at once with NO_SECTIONS. A null list writes no blocks
			/// but still opens and closes the 4500 section, returning true if the device then
			/// reports OK. Otherwise SaveResult starts as INTERNAL_ERROR, so a failure before any
			/// section close leaves that value.
			/// </summary>
			public override bool WriteToDevice(List<int> sections = null, BackgroundWorker thread = null)
			{
				byte[] b = null;
				if (sections != null)
				{
					if (sections.Count == 0)
					{
						SaveResult = Convert.ToInt32(CONFIG_RESULT.NO_SECTIONS);
						return false;
					}
				}

				SaveResult = Convert.ToInt32(CONFIG_RESULT.INTERNAL_ERROR);
				// The sensor UID is written directly to 7250, outside any section handshake and
				// before the production section.
				if (sections != null && sections.Contains((int)IQ.ConfigurationData.SectionID.UID))
				{
					b = new byte[4];
					AppGlobals.AddUInt32ToArray(ref b, 0, SensorUIDConfigured, false);
					if (Write(7250, b) == false) return false;
				}

				if (WriteProductionData(sections, thread) == false) return false;

				// The remaining blocks are all written between one OpenSection and one
				// CloseSection on 4500, so the device applies them together when the section
				// closes.
				if (OpenSection(4500) == false) return false;


				// The Misc block starts at 4502, one register after ConfigIssue, which
				// ReadFromDevice reads from 4501, so its offsets are the read offsets minus 2.
				// Identification is at 0 (32 bytes), ActionOnSensorChange at 32, ZeroSuppression
				// at 34, gas name at 36 and unit at 52 (16 bytes each), and FaultRelayWhenInhibit
				// at 68. That makes 70 bytes, or 35 registers.
				if (sections != null && sections.Contains((int)IQ.ConfigurationData.SectionID.Misc))
				{
					ThreadReport(thread, "WritingIdentificationData");
					b = new byte[70];
					AppGlobals.AddStringToArray(ref b, 0, Identification, false);
					AppGlobals.AddUInt16ToArray(ref b, 32, ActionOnSensorChange, false);
					AppGlobals.AddUInt16ToArray(ref b, 34, ZeroSuppression, false);
					AppGlobals.AddStringToArray(ref b, 36, Parent.GasName, false);
					AppGlobals.AddStringToArray(ref b, 52, Parent.Unit, false);
					AppGlobals.AddUInt16ToArray(ref b, 68, FaultRelayWhenInhibit, false);
					if (Write(4502, b) == false) return false;
				}
				// AnalogueOut, Alarm, Calibration and Comms use the same offsets that
				// ReadFromDevice reads. Each array is twice the register count of that read: 18
				// bytes for 9, 36 for 18, 32 for 16 and 12 for 6.
				if (sections != null && sections.Contains((int)IQ.ConfigurationData.SectionID.AnalogueOut))
				{
					ThreadReport(thread, "WritingAOutData");
					b = new byte[18];
					AppGlobals.AddFloatToArray(ref b, 0, SignalRange, false);
					AppGlobals.AddUInt16ToArray(ref b, 4, FaultLevel, false);
					AppGlobals.AddUInt16ToArray(ref b, 6, WarningLevel, false);
					AppGlobals.AddUInt16ToArray(ref b, 8, InhibitLevel, false);
					AppGlobals.AddUInt16ToArray(ref b, 10, PowerOnInhibitLevel, false);
					AppGlobals.AddFloatToArray(ref b, 12, ZeroLimit, false);
					AppGlobals.AddUInt16ToArray(ref b, 16, AOutMode, false);
					if (Write(5000, b) == false) return false;
				}
				if (sections != null && sections.Contains((int)IQ.ConfigurationData.SectionID.Alarm))
				{
					ThreadReport(thread, "WritingAlarmData");
					b = new byte[36];
					AppGlobals.AddFloatToArray(ref b, 0, Alarm1OnThreshold, false);
					AppGlobals.AddUInt16ToArray(ref b, 4, Alarm1Polarity, false);
					AppGlobals.AddUInt16ToArray(ref b, 6, Alarm1Latching, false);
					AppGlobals.AddUInt16ToArray(ref b, 8, Alarm1RelayState, false);
					AppGlobals.AddFloatToArray(ref b, 10, Alarm1OffThreshold, false);
					AppGlobals.AddUInt16ToArray(ref b, 14, Alarm1OnDelay, false);
					AppGlobals.AddUInt16ToArray(ref b, 16, Alarm1OffDelay, false);
					AppGlobals.AddFloatToArray(ref b, 18, Alarm2OnThreshold, false);
					AppGlobals.AddUInt16ToArray(ref b, 22, Alarm2Polarity, false);
					AppGlobals.AddUInt16ToArray(ref b, 24, Alarm2Latching, false);
					AppGlobals.AddUInt16ToArray(ref b, 26, Alarm2RelayState, false);
					AppGlobals.AddFloatToArray(ref b, 28, Alarm2OffThreshold, false);
					AppGlobals.AddUInt16ToArray(ref b, 32, Alarm2OnDelay, false);
					AppGlobals.AddUInt16ToArray(ref b, 34, Alarm2OffDelay, false);
					if (Write(5500, b) == false) return false;
				}
				if (sections != null && sections.Contains((int)IQ.ConfigurationData.SectionID.Calibration))
				{
					ThreadReport(thread, "WritingCalibrationData");
					b = new byte[32];
					AppGlobals.AddUInt32ToArray(ref b, 0, CalDueInterval, false);
					AppGlobals.AddUInt32ToArray(ref b, 4, CalNagInterval, false);
					AppGlobals.AddUInt16ToArray(ref b, 8, BumpTestResponseTimeout, false);
					AppGlobals.AddUInt16ToArray(ref b, 10, BumpTestTime, false);
					AppGlobals.AddFloatToArray(ref b, 12, SmartBumpLower, false);
					AppGlobals.AddFloatToArray(ref b, 16, SmartBumpUpper, false);
					AppGlobals.AddUInt32ToArray(ref b, 20, BumpDueInterval, false);
					AppGlobals.AddUInt16ToArray(ref b, 24, BumpDueAction, false);
					AppGlobals.AddFloatToArray(ref b, 26, NominalSmartBumpLevel, false);
					AppGlobals.AddUInt16ToArray(ref b, 30, CalDueAction, false);
					if (Write(6000, b) == false) return false;
				}
				// A Comms change can move the device to a new address or baud rate before the
				// close result is read, and CloseSection handles that case.
				if (sections != null && sections.Contains((int)IQ.ConfigurationData.SectionID.Comms))
				{
					ThreadReport(thread, "WritingCommsData");
					b = new byte[12];
					AppGlobals.AddUInt16ToArray(ref b, 0, HARTAddress, false);
					AppGlobals.AddUInt16ToArray(ref b, 2, HARTLoopMode, false);
					AppGlobals.AddUInt16ToArray(ref b, 4, MBAddress, false);
					AppGlobals.AddUInt16ToArray(ref b, 6, MBBaudRate, false);
					AppGlobals.AddUInt16ToArray(ref b, 8, MBParity, false);
					AppGlobals.AddUInt16ToArray(ref b, 10, MBDelay, false);
					if (Write(6500, b) == false) return false;
				}
				ThreadReport(thread, "ApplyingConfigChanges");
				// The final result depends on the status CloseSection read back, not only on
				// whether it returned true. For example, a closing status of 3 gives false.
				if (CloseSection(4500, sections) == false) return false;
				return (SaveResult == Convert.ToInt32(CONFIG_RESULT.OK));
			}

			/// <summary>
			/// Progress is reported as a message ID in the user state with 0 percent. Nothing is
			/// reported when no worker is given.
			/// </summary>
			private void ThreadReport(BackgroundWorker thread, string msgID)
			{
				if (thread != null)
					thread.ReportProgress(0, msgID);
			}

			/// <summary>
			/// Production and PCB trace data each use their own open and close cycle on section
			/// 7000, and each must end with SaveResult OK before the next step runs. Example: with
			/// both selected, the production block goes to 7001 and is applied, then the PCB trace
			/// goes to 7042. That address is 7001 plus 41 registers, the length of the 82-byte
			/// production block.
			/// </summary>
			private bool WriteProductionData(List<int> sections, BackgroundWorker thread)
			{
				if (sections != null && sections.Contains((int)IQ.ConfigurationData.SectionID.Production))
				{
					ThreadReport(thread, "WritingProductionData");
					byte[] b = new byte[82];
					// These offsets match ReadFromDevice's 7001 read: serial at 0 (16 bytes), date
					// at 16, HART enable at 20, part code at 22 (36 bytes), certification at 58 (8
					// bytes) and incrementing serial at 66 (16 bytes).
					AppGlobals.AddStringToArray(ref b, 0, ProdSerial, false);
					AppGlobals.AddInt32ToArray(ref b, 16, ProdDateManufacture, false);
					AppGlobals.AddUInt16ToArray(ref b, 20, ProdHARTEnable, false);
					AppGlobals.AddStringToArray(ref b, 22, InstrumentPartCode, false);
					AppGlobals.AddStringToArray(ref b, 58, CertificationCode, false);
					AppGlobals.AddStringToArray(ref b, 66, IncrementingSerialNumber, false);
					if (OpenSection(7000) == false) return false;
					if (Write(7001, b) == false) return false;
					ThreadReport(thread, "ApplyingProductionChanges");
					if (CloseSection(7000, sections) == false) return false;
					if (SaveResult != Convert.ToInt32(CONFIG_RESULT.OK)) return false;
				}
				if (sections != null && sections.Contains((int)IQ.ConfigurationData.SectionID.PCBTrace))
				{
					ThreadReport(thread, "WritingPCBTrace");
					byte[] b = new byte[32];
					AppGlobals.AddStringToArray(ref b, 0, PCBTraceNumber, false);
					if (OpenSection(7000) == false) return false;
					if (Write(7042, b) == false) return false;
					ThreadReport(thread, "ApplyingPCBTraceChanges");
					if (CloseSection(7000, sections) == false) return false;
					if (SaveResult != Convert.ToInt32(CONFIG_RESULT.OK)) return false;
				}

				return true;
			}

			/// <summary>
			/// Reads blocks in a fixed order and returns false at the first failed read, leaving
			/// fields from earlier blocks already updated. Each Read asks for a register count and
			/// yields twice that many bytes; for example, 67 registers give 134 bytes.
			/// </summary>
			public override bool ReadFromDevice()
			{
				// SensorUIDConfigured comes from 7250, the register that the UID section of
				// WriteToDevice writes.
				if (Read(7250, 2) == false) return false;

				byte[] b = MBComms.ResultBytes;
				SensorUIDConfigured = AppGlobals.UInt32FromBytes(b, 0);
				// This 67-register read spans the production block and the PCB trace at byte 82
				// (register 7042). It also covers two fields that WriteToDevice does not write
				// back: ProdHARTID at 114 and ProgrammingTraceNumber at 118.
				if(Read(7001, 67) == false) return false;

				b = MBComms.ResultBytes;
				ProdSerial = AppGlobals.StringFromBytes(b, 0, 16, true);
				ProdDateManufacture = AppGlobals.Int32FromBytes(b, 16, true);
				ProdHARTEnable = AppGlobals.UInt16FromBytes(b, 20);
				InstrumentPartCode = AppGlobals.StringFromBytes(b, 22, 36, true);
				CertificationCode = AppGlobals.StringFromBytes(b, 58, 8, true);
				IncrementingSerialNumber = AppGlobals.StringFromBytes(b, 66, 16, true);
				PCBTraceNumber = AppGlobals.StringFromBytes(b, 82, 32, true);
				ProdHARTID = AppGlobals.UInt32FromBytes(b, 114);
				ProgrammingTraceNumber = AppGlobals.StringFromBytes(b, 118, 16, true);
				// ConfigIssue at byte 0 is read only. The rest of the block is what the Misc
				// section of WriteToDevice writes from 4502.
				if (Read(4501, 36) == false) return false;

				b = MBComms.ResultBytes;
				ConfigIssue = AppGlobals.UInt16FromBytes(b, 0);
				Identification = AppGlobals.StringFromBytes(b, 2, 32, true);
				ActionOnSensorChange = AppGlobals.UInt16FromBytes(b, 34);
				ZeroSuppression = AppGlobals.UInt16FromBytes(b, 36);
				Parent.GasName = AppGlobals.StringFromBytes(b, 38, 16, true);
				Parent.Unit = AppGlobals.StringFromBytes(b, 54, 16, true);
				FaultRelayWhenInhibit = AppGlobals.UInt16FromBytes(b, 70);
				if (Read(5000, 9) == false) return false;

				b = MBComms.ResultBytes;
				SignalRange = AppGlobals.FloatFromBytes(b, 0);
				FaultLevel = AppGlobals.UInt16FromBytes(b, 4);
				WarningLevel = AppGlobals.UInt16FromBytes(b, 6);
				InhibitLevel = AppGlobals.UInt16FromBytes(b, 8);
				PowerOnInhibitLevel = AppGlobals.UInt16FromBytes(b, 10);
				ZeroLimit = AppGlobals.FloatFromBytes(b, 12);
				AOutMode = AppGlobals.UInt16FromBytes(b, 16);
				if (Read(5500, 18) == false) return false;

				b = MBComms.ResultBytes;
				Alarm1OnThreshold = AppGlobals.FloatFromBytes(b, 0);
				Alarm1Polarity = AppGlobals.UInt16FromBytes(b, 4);
				Alarm1Latching = AppGlobals.UInt16FromBytes(b, 6);
				Alarm1RelayState = AppGlobals.UInt16FromBytes(b, 8);
				Alarm1OffThreshold = AppGlobals.FloatFromBytes(b, 10);
				Alarm1OnDelay = AppGlobals.UInt16FromBytes(b, 14);
				Alarm1OffDelay = AppGlobals.UInt16FromBytes(b, 16);
				Alarm2OnThreshold = AppGlobals.FloatFromBytes(b, 18);
				Alarm2Polarity = AppGlobals.UInt16FromBytes(b, 22);
				Alarm2Latching = AppGlobals.UInt16FromBytes(b, 24);
				Alarm2RelayState = AppGlobals.UInt16FromBytes(b, 26);
				Alarm2OffThreshold = AppGlobals.FloatFromBytes(b, 28);
				Alarm2OnDelay = AppGlobals.UInt16FromBytes(b, 32);
				Alarm2OffDelay = AppGlobals.UInt16FromBytes(b, 34);

				if (Read(6000, 16) == false) return false;

				b = MBComms.ResultBytes;
				CalDueInterval = AppGlobals.UInt32FromBytes(b, 0);
				CalNagInterval = AppGlobals.UInt32FromBytes(b, 4);
				BumpTestResponseTimeout = AppGlobals.UInt16FromBytes(b, 8);
				BumpTestTime = AppGlobals.UInt16FromBytes(b, 10);
				SmartBumpLower = AppGlobals.FloatFromBytes(b, 12);
				SmartBumpUpper = AppGlobals.FloatFromBytes(b, 16);
				BumpDueInterval = AppGlobals.UInt32FromBytes(b, 20);
				BumpDueAction = AppGlobals.UInt16FromBytes(b, 24);
				NominalSmartBumpLevel = AppGlobals.FloatFromBytes(b, 26);
				CalDueAction = AppGlobals.UInt16FromBytes(b, 30);
				if (Read(6500, 6) == false) return false;

				b = MBComms.ResultBytes;
				HARTAddress = AppGlobals.UInt16FromBytes(b, 0);
				HARTLoopMode = AppGlobals.UInt16FromBytes(b, 2);
				MBAddress = AppGlobals.UInt16FromBytes(b, 4);
				MBBaudRate = AppGlobals.UInt16FromBytes(b, 6);
				MBParity = AppGlobals.UInt16FromBytes(b, 8);
				MBDelay = AppGlobals.UInt16FromBytes(b, 10);
				return true;
			}

		    /// <summary>
		    /// Polls the section status. OPENED ends the loop at once, CLOSED waits 100 ms and
		    /// reads again for up to 10 reads, and UPDATED is answered with a write of 3 before the
		    /// loop ends. Whatever the last status, 1 is then written to open the section, and only
		    /// a failed read or write returns false. Example: CLOSED, CLOSED, OPENED gives three
		    /// reads and two waits, then the write of 1.
		    /// </summary>
		    protected override bool OpenSection(int register)
		    {
				short i16 = -1;
				int tout = 0;
				do
				{
					if (Read(register, 1) == false) return false;
					i16 = AppGlobals.Int16FromBytes(MBComms.ResultBytes, 0);
					switch ((SECTION_STATUS)i16)
					{
						case SECTION_STATUS.OPENED:
							break;
						case SECTION_STATUS.CLOSED:
							System.Threading.Thread.Sleep(100);
							break;
						case SECTION_STATUS.UPDATED:
							if (Write(register, 3, IntegerType.Int16) == false) return false;
							break;
						default:
							break;
					}
					tout++;
				} while (i16 == (int)SECTION_STATUS.CLOSED && tout < 10);
				bool b= Write(register, 1, IntegerType.Int16);
				if (b == false) return false;

				return true;
			}

		    /// <summary>
		    /// Writes 2 to close the section, then reads the result into SaveResult until it is no
		    /// longer BUSY, waiting 500 ms before each read that follows a BUSY value. The first
		    /// pass waits only if SaveResult was already BUSY.
		    /// </summary>
		    protected override bool CloseSection(int register, List<int> sections)
			{
				bool b = Write(register, 2, IntegerType.UInt16);
				if (b == false) return false;
				do
				{
					if (SaveResult == Convert.ToInt32(CONFIG_RESULT.BUSY)) System.Threading.Thread.Sleep(500);
					// A failed read while Comms is among the sections is treated as the device now
					// answering on the new settings. MBComms switches to MBAddress and the mapped
					// baud rate, and SaveResult becomes BUSY so the loop reads again. Comms is
					// also removed from the caller's list, so a second failure ends with
					// INTERNAL_ERROR.
					if (Read(register, 1) == false)
					{
						if (sections != null && sections.Contains((int)IQ.ConfigurationData.SectionID.Comms))
						{
							MBComms.ChangeModbusAddress(MBAddress);
							int newBaud = IQ.BaudRateDict[(BAUD_RATE)MBBaudRate];
							MBComms.UpdateBaudRate(newBaud);
							SaveResult = Convert.ToInt32(CONFIG_RESULT.BUSY);
							sections.Remove((int)IQ.ConfigurationData.SectionID.Comms);
						}
						else
						{
							SaveResult = Convert.ToInt32(CONFIG_RESULT.INTERNAL_ERROR);
							return false;
						}
					}
					else
					{
						// The status word is stored as read, so any value other than 1 ends the
						// loop. WriteToDevice then checks it for 0.
						SaveResult = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
					}
				} while (SaveResult == Convert.ToInt32(CONFIG_RESULT.BUSY));
		        return true;
		    }
		}

		/// <summary>
		/// Reads the identity, sensor and display strings, the sensor configuration, and the due
		/// and last-action dates. Fields from blocks read before a failed read keep their new
		/// values.
		/// </summary>
		public class IdentificationData : Fixed.IdentificationData
		{
			public ushort HardwareRevision { get; set; } = 0;
			public string PartCode { get; set; } = "";
			public string CertificationCode { get; set; } = "";
			public string PCBTraceNumber { get; set; } = "";
			public string IncrementingSerialNumber { get; set; } = "";
			public String DisplayIdent { get; set; } = "";
			public String DisplayVersion { get; set; } = "";
			public String DisplaySerial { get; set; } = "---";
			public String SensorDisplayName { get; set; } = "";
			public String SensorDisplayUnits { get; set; } = "";
			public ushort SensorNumberCrossCal { get; set; } = 1;
			public bool ModuleRelay { get; set; } = false;
			public bool ModuleHART { get; set; } = false;
			public int CalNagDate { get; set; } = 0;
			public int LastZeroTime { get; set; } = 0;
			public string LastZeroBy { get; set; } = "";
			public int LastCalTime { get; set; } = 0;
			public string LastCalBy { get; set; } = "";
			public int LastBumpTime { get; set; } = 0;
			public string LastBumpBy { get; set; } = "";

			public IdentificationData(Device par) : base(par)
			{
			}

			public override bool ReadFromDevice()
			{
				byte[] b = null;
				// 83 registers give 166 bytes. The parent's SetCommonIDData decodes the shared
				// front part, and the fields below take offsets 64 to 165.
				if (Read(1, 83) == false) return false;
				b = MBComms.ResultBytes;

				Parent.SetCommonIDData(b);
				// A manufacture date that IQDate cannot convert falls back to the fixed default
				// below instead of failing the read.
				try
				{
					IQDate tDate = new IQDate(AppGlobals.UInt32FromBytes(b, 64));
					DateOfManufacture = tDate.ToDate();
				}
				catch (Exception)
				{
					DateOfManufacture = new DateTime(2010, 1, 1);
				}
				HardwareRevision = AppGlobals.UInt16FromBytes(b, 68);
				ModuleRelay = AppGlobals.BoolFromBytes(b, 70);
				ModuleHART = AppGlobals.BoolFromBytes(b, 72);
				PartCode = AppGlobals.StringFromBytes(b, 74, 36, true);
				CertificationCode = AppGlobals.StringFromBytes(b, 110, 8, true);
				IncrementingSerialNumber = AppGlobals.StringFromBytes(b, 118, 32, true);
				PCBTraceNumber = AppGlobals.StringFromBytes(b, 150, 16, true);
				// Sensor
				if (Read(40, 24) == false) return false;
				// The sensor block (40) and the display block (60) share one layout: three 16-byte
				// strings for ident, version and serial, 48 bytes from 24 registers.
				b = MBComms.ResultBytes;
				SensorIdent = AppGlobals.StringFromBytes(b, 0, 16, true);
				SensorVersion = AppGlobals.StringFromBytes(b, 16, 16, true);
				SensorSerial = AppGlobals.StringFromBytes(b, 32, 16, true);
				// Display
				if (Read(60, 24) == false) return false;
				b = MBComms.ResultBytes;
				DisplayIdent = AppGlobals.StringFromBytes(b, 0, 16, true);
				DisplayVersion = AppGlobals.StringFromBytes(b, 16, 16, true);
				DisplaySerial = AppGlobals.StringFromBytes(b, 32, 16, true);
				// Sensor config
				if (Read(80, 23) == false) return false;
				// SensorType here is the value that GetIDData and SetGasCharacterisation compare
				// with SENSOR_TECH.IRMAX_IMODULE.
				b = MBComms.ResultBytes;
				SensorType = AppGlobals.UInt16FromBytes(b, 0);
				SensorConfigVersion = AppGlobals.UInt16FromBytes(b, 2);
				SensorDisplayName = AppGlobals.StringFromBytes(b, 4, 16, true);
				SensorDisplayUnits = AppGlobals.StringFromBytes(b, 20, 16, true);
				SensorRange = AppGlobals.FloatFromBytes(b, 36);
				SensorUID = AppGlobals.UInt32FromBytes(b, 40);
				SensorNumberCrossCal = AppGlobals.UInt16FromBytes(b, 44);

				// Misc states
				if (Read(3009, 36) == false) return false;

				// Due dates are stored on the parent Fixed device. The last zero, cal and bump
				// each pair a 32-bit time with a 16-byte name.
				b = MBComms.ResultBytes;
				((Fixed)Parent).CalDueDate = AppGlobals.Int32FromBytes(b, 0, true);
				CalNagDate = AppGlobals.Int32FromBytes(b, 4, true);
				((Fixed)Parent).BumpDueDate = AppGlobals.Int32FromBytes(b, 8, true);
				LastZeroTime = AppGlobals.Int32FromBytes(b, 12, true);
				LastZeroBy = AppGlobals.StringFromBytes(b, 16, 16, true);
				LastCalTime = AppGlobals.Int32FromBytes(b, 32, true);
				LastCalBy = AppGlobals.StringFromBytes(b, 36, 16, true);
				LastBumpTime = AppGlobals.Int32FromBytes(b, 52, true);
				LastBumpBy = AppGlobals.StringFromBytes(b, 56, 16, true);
				// Register 3509 is the one SetProcessState writes for AOutType, so the parent's
				// AOutMode picks up such a change on the next read.
				if (Read(3509, 1) == false) return false;
				Parent.AOutMode = (AOutType)AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0);
				return true;
			}
		}

		/// <summary>
		/// Reads the device event log, stores it in the database and drives log seeks. Each job
		/// runs on its own BackgroundWorker, and the progress and completion handlers only forward
		/// to the public events.
		/// </summary>
		public class LoggingData : Fixed.LoggingData
		{
			/// <summary>
			/// RunWorkerAsync is called only when a worker is idle, so a repeated request while one
			/// is busy starts nothing.
			/// </summary>
			private BackgroundWorker bgwSeek = new BackgroundWorker() { WorkerReportsProgress = true, WorkerSupportsCancellation = true };
			private BackgroundWorker bgwRead = new BackgroundWorker() { WorkerReportsProgress = true, WorkerSupportsCancellation = true };
			private BackgroundWorker bgwLogs = new BackgroundWorker() { WorkerReportsProgress = true, WorkerSupportsCancellation = true };

			/// <summary>
			/// Key of the Logs row created by PerformRead. bgwLogs_DoWork links each LogData row to
			/// it and then updates the same row.
			/// </summary>
			public int DBKey { get; set; }
			public uint EventCount { get; set; }
			public uint SeekInfo { get; set; }
			public SEEK_STATE SeekControl { get; set; }
			public uint SeekProgress { get; set; }
			public uint SeekCount { get; set; }

			/// <summary>
			/// Filled by bgwRead_DoWork and read by bgwLogs_DoWork, which is started only after the
			/// read worker completes.
			/// </summary>
			public List<IQLogEntry> EventLog { get; set; } = new List<IQLogEntry>();
			public ushort ReadControl { get; set; }
			public ushort EraseControl { get; set; }	

			public LoggingData(Fixed dev) : base(dev)
			{
				bgwSeek.DoWork += bgwSeek_DoWork;
				bgwSeek.RunWorkerCompleted += bgwSeek_RunWorkerCompleted;
				bgwSeek.ProgressChanged += bgwSeek_ProgressChanged;
				bgwRead.DoWork += bgwRead_DoWork;
				bgwRead.ProgressChanged += bgwRead_ProgressChanged;
				bgwRead.RunWorkerCompleted += bgwRead_RunWorkerCompleted;
				bgwLogs.DoWork += bgwLogs_DoWork;
				bgwLogs.RunWorkerCompleted += bgwLogs_RunWorkerCompleted;
			}

			public event EventHandler<ProgressChangedEventArgs> SeekUpdated;
			public event EventHandler<RunWorkerCompletedEventArgs> SeekCompleted;
			public event EventHandler<ProgressChangedEventArgs> ReadUpdated;
			public event EventHandler<RunWorkerCompletedEventArgs> ReadCompleted;
			public event EventHandler<RunWorkerCompletedEventArgs> WriteCompleted;

			/// <summary>
			/// One 9-register read at 7500 gives 18 bytes: EventCount at 0 to 3, SeekInfo at 4 to
			/// 7, SeekControl at 8 to 9, SeekProgress at 10 to 13 and SeekCount at 14 to 17.
			/// Nothing changes when the read fails.
			/// </summary>
			public bool GetSetupData()
			{
				bool b = false;
				byte[] tRef = null;
				if (Read(7500, 9) == true)
				{
					tRef = MBComms.ResultBytes;
					this.EventCount = AppGlobals.UInt32FromBytes(tRef, 0);
					this.SeekInfo = AppGlobals.UInt32FromBytes(tRef, 4);
					this.SeekControl = (SEEK_STATE)AppGlobals.UInt16FromBytes(tRef, 8);
					this.SeekProgress = AppGlobals.UInt32FromBytes(tRef, 10);
					this.SeekCount = AppGlobals.UInt32FromBytes(tRef, 14);
					b = true;
				}
				return b;
			}

			/// <summary>
			/// Writes 2 to the EventLogging register through the parent, where a virtual parent
			/// reports success without writing. If that succeeds, it starts the read worker unless
			/// it is already running. The header row goes to Logs whether or not the start
			/// succeeded, and the key returned through the ref argument replaces DBKey.
			/// </summary>
			public bool PerformRead()
			{			
				bool b = false;
				if (Parent.SetProcessState(FeatureType.EventLogging, 2))
				{
					if (bgwRead.IsBusy != true)
					{
						bgwRead.RunWorkerAsync();
					}
					b = true;
				}
				// Add to database records
				List<DatabaseComms.ReadWriteObject> logHeader = new List<DatabaseComms.ReadWriteObject>();
				logHeader.Add(new DatabaseComms.ReadWriteObject("DeviceType", Convert.ToInt32(DeviceType.XgardIQ), DatabaseComms.ReadWriteObject.FieldType.NumberType));
				logHeader.Add(new DatabaseComms.ReadWriteObject("DeviceSerial", Parent.Serial, DatabaseComms.ReadWriteObject.FieldType.StringType));
				logHeader.Add(new DatabaseComms.ReadWriteObject("RetrieveTime", AppGlobals.CalcSecs(DateTime.Now), DatabaseComms.ReadWriteObject.FieldType.NumberType));
				logHeader.Add(new DatabaseComms.ReadWriteObject("DeviceUnit", Parent.Unit, DatabaseComms.ReadWriteObject.FieldType.StringType));
				logHeader.Add(new DatabaseComms.ReadWriteObject("[Type]", 0, DatabaseComms.ReadWriteObject.FieldType.NumberType));
				string key = DBKey.ToString();
				DBComms.WriteValuesToTable("Logs", logHeader, ref key, true, "ID");
				DBKey = Convert.ToInt32(key);
				return b;
			}

			/// <summary>
			/// Writes 1 to the same EventLogging register that PerformRead sets to 2.
			/// </summary>
			public bool CancelRead()
			{
				return Parent.SetProcessState(FeatureType.EventLogging, 1);
			}
			
			/// <summary>
			/// Each read of 121 registers from 7505 returns 242 bytes: a 2-byte count and 24
			/// entries of 10 bytes. An entry whose ID byte is 255 ends the log, so the entries
			/// gathered in that pass are reported and the worker stops. A full pass with no end
			/// marker is reported, and the next block is read.
			/// </summary>
			void bgwRead_DoWork(object sender, DoWorkEventArgs e)
			{
				EventLog.Clear();
				int readFail = 0;
				while (true)
				{
					List<IQLogEntry> thisWriteLogs = new List<IQLogEntry>();
					if (Read(7505, 121))
					{
						readFail = 0;
						byte[] ab = MBComms.ResultBytes;
						for (int i = 0; i <= 23; i++)
						{
							byte[] bb = AppGlobals.CropArray(ab, 2 + i * 10, 10, false); // Skip first 2 bytes that are count
							IQ.IQLogEntry lg = BytesToLog(bb);
							if ((int)lg.ID == 255)
							{
								// The percentage argument of ReportProgress carries the batch
								// size, 0 to 24, and the user state carries the batch list.
								bgwRead.ReportProgress(thisWriteLogs.Count, thisWriteLogs);
								return;
							}
							EventLog.Add(lg);
							thisWriteLogs.Add(lg);
						}
					}
					else
					{
						// Consecutive failed reads are counted, and any success resets the count.
						// The first five failures each report an empty batch, and the sixth ends
						// the loop.
						readFail++;
						if (readFail > 5) break;
					}
					bgwRead.ReportProgress(thisWriteLogs.Count, thisWriteLogs);
				}
			}

			/// <summary>
			/// Splits one 10-byte entry: bytes 0 to 3 are the raw time, byte 4 is the event ID,
			/// byte 5 is the auxiliary value and bytes 6 to 9 are the data. The enum cast accepts
			/// any byte, including the 255 end marker, which has no LOG_EVENT member.
			/// </summary>
			public static IQ.IQLogEntry BytesToLog(byte[] bytes)
			{
				IQLogEntry entry = new IQLogEntry();
				byte[] tData = AppGlobals.CropArray(bytes, 0, 4, false);
				byte[] tAux = AppGlobals.CropArray(bytes, 6, 4, false);
				entry.RawTime = AppGlobals.UInt32FromBytes(tData, 0);
				entry.Time = AppGlobals.CalcDate(entry.RawTime);
				entry.ID = (IQ.LOG_EVENT)bytes[4];
				entry.AuxData = bytes[5];
				entry.Data = tAux;
				entry.Bytes = bytes;
				return entry ;
			}

			void bgwRead_ProgressChanged(object sender, ProgressChangedEventArgs e)
			{
				if (ReadUpdated != null)
					ReadUpdated(sender, e);
			}

			/// <summary>
			/// Storage starts only after the read finishes, so bgwLogs sees the complete EventLog.
			/// </summary>
			void bgwRead_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
			{
				if (ReadCompleted != null)
					ReadCompleted(sender, e);
				if (bgwLogs.IsBusy == false)
				{
					bgwLogs.RunWorkerAsync();
				}
			}

			/// <summary>
			/// Builds one LogData row per entry, holding its 10 raw bytes as comma-separated
			/// decimals; for bytes 1, 2, 255, 0 and so on, the text starts "1,2,255,0". The CRC in
			/// Verify covers the ASCII of all the entries' texts joined with nothing between them.
			/// FirstLog is the earliest entry time, and with an empty EventLog it is CalcSecs of
			/// DateTime.MaxValue.
			/// </summary>
			void bgwLogs_DoWork(object sender, DoWorkEventArgs e)
			{
				StringBuilder sb = new StringBuilder();
				List<List<DatabaseComms.ReadWriteObject>> tlog = new List<List<DatabaseComms.ReadWriteObject>>();
				
				DateTime minLog = DateTime.MaxValue;
				DateTime maxLog = DateTime.MinValue;

				foreach (IQLogEntry entry in EventLog)
				{
					List<DatabaseComms.ReadWriteObject> tout = new List<DatabaseComms.ReadWriteObject>();
					string sout = "";
					for (int i = 0; i <= 9; i++)
					{
						sout += entry.Bytes[i].ToString();
						if (i < 9) sout += ",";
					}
					tout.Add(new DatabaseComms.ReadWriteObject("LogKey", DBKey, DatabaseComms.ReadWriteObject.FieldType.NumberType));
					tout.Add(new DatabaseComms.ReadWriteObject("Raw", sout, DatabaseComms.ReadWriteObject.FieldType.StringType));
					tlog.Add(tout);
					sb.Append(sout);
					if (entry.Time < minLog) minLog = entry.Time;
					if (entry.Time > maxLog) maxLog = entry.Time;
				}
				// The multi-row insert is skipped when there are no entries, but the Logs row is
				// still updated.
				if (tlog.Count > 0)
				{
					DBComms.WriteMultiValuesToTable("LogData", tlog);
					tlog.Clear();
				}
				Byte[] verifyArray = System.Text.Encoding.ASCII.GetBytes(sb.ToString());
				List<DatabaseComms.ReadWriteObject> lout = new List<DatabaseComms.ReadWriteObject>();
				lout.Add(new DatabaseComms.ReadWriteObject("Verify", AppGlobals.GetCRC(verifyArray), DatabaseComms.ReadWriteObject.FieldType.NumberType));
				lout.Add(new DatabaseComms.ReadWriteObject("FirstLog", AppGlobals.CalcSecs(minLog), DatabaseComms.ReadWriteObject.FieldType.NumberType));
				string key = DBKey.ToString();
				DBComms.WriteValuesToTable("Logs", lout, ref key, false, "ID");
				DBKey = Convert.ToInt32(key);
			}

			void bgwLogs_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
			{
				if (WriteCompleted != null)
					WriteCompleted(sender, e);
			}

			/// <summary>
			/// With param 0, only the 16-bit type is written, at 7502. Otherwise a 6-byte block
			/// starting at 7501 carries the 32-bit param followed by the type. After a successful
			/// write, the seek worker starts unless busy. A CANCEL type still writes, but it starts
			/// nothing and returns false.
			/// </summary>
			public bool PerformSeek(SEEK_TYPE type, uint param = 0)
			{
				bool b=false;
				byte[] c = new byte[6];
				int a = 7501;
				if (param == 0)
				{
					c =new byte[2];
					AppGlobals.AddUInt16ToArray(ref c, 0, Convert.ToUInt16(type), false);
					a = 7502;
				}
				else
				{
					AppGlobals.AddUInt32ToArray(ref c, 0, param, false);
					AppGlobals.AddUInt16ToArray(ref c, 4, Convert.ToUInt16(type), false);
				}
				if (Write(a, c))
				{
					if (type != SEEK_TYPE.CANCEL)
					{
						if (bgwSeek.IsBusy != true)
						{
							bgwSeek.RunWorkerAsync();
						}
						b = true;
					}
				}
				return b;
			}

			/// <summary>
			/// Writes the CANCEL code (1) alone to 7502, the same form PerformSeek uses when param
			/// is 0.
			/// </summary>
			public bool CancelSeek()
			{
				return Write(7502 , (int)SEEK_TYPE.CANCEL, IntegerType.UInt16);
			}

			/// <summary>
			/// SeekControl is set to SEEK_BUSY first so that the loop runs at least once. Each pass
			/// reads 5 registers from 7502, giving the control word and two 32-bit counters, then
			/// reports progress and waits 200 ms. The loop ends when the device reports any other
			/// state, and a failed read sets Result to false and stops.
			/// </summary>
			void bgwSeek_DoWork(object sender, DoWorkEventArgs e)
			{
				this.SeekControl = SEEK_STATE.SEEK_BUSY;
				while (SeekControl == SEEK_STATE.SEEK_BUSY)
				{
					byte[] a = null;
					if (Read(7502, 5))
					{
						a = MBComms.ResultBytes;
						this.SeekControl = (SEEK_STATE)AppGlobals.UInt16FromBytes(a, 0);
						this.SeekProgress = AppGlobals.UInt32FromBytes(a, 2);
						this.SeekCount = AppGlobals.UInt32FromBytes(a, 6);
					}
					else
					{
						e.Result = false;
						return;
					}
					e.Result = true;
					bgwSeek.ReportProgress(0);
					System.Threading.Thread.Sleep(200);
				}
			}

			void bgwSeek_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
			{
				if (SeekCompleted != null)
					SeekCompleted(sender, e);
			}

			void bgwSeek_ProgressChanged(object sender, ProgressChangedEventArgs e)
			{
				if (SeekUpdated != null)
					SeekUpdated(sender, e);
			}

			/// <summary>
			/// Writes 1 to 7530, then reads it back every 500 ms until it reads 0. A failed write
			/// or read returns false, and the polling has no count limit.
			/// </summary>
			public bool ClearLog()
			{				
				if (Write(7530, 1, IntegerType.UInt16))
				{
					bool b = false;
					do
					{
						System.Threading.Thread.Sleep(500);
						if (Read(7530, 1) == false) return false;
						b = AppGlobals.UInt16FromBytes(MBComms.ResultBytes, 0) == 0;
					} while (b == false);
					return true;
				}
				return false;
			}


			/// <summary>
			/// Message names the SEEK_TYPE given to the constructor, for example "Expected InSeek,
			/// Received TO_TIME".
			/// </summary>
			public class InvalidSeekOpertaion : Exception
			{
				private SEEK_TYPE type;

				public InvalidSeekOpertaion(SEEK_TYPE t)
				{
					type = t;
				}

				public override string Message
				{
					get { return "Expected InSeek, Received " + type.ToString(); }
				}
			}

		}

		/// <summary>
		/// One decoded event-log entry. Bytes keeps the full 10-byte source so the entry can be
		/// stored raw.
		/// </summary>
		public class IQLogEntry
		{
			public uint RawTime { get; set; }
			public DateTime Time { get; set; }
			public LOG_EVENT ID { get; set; }
			public UInt16 AuxData { get; set; }
			public byte[] Data { get; set; }
			public byte[] Bytes { get; set; }
			/// <summary>
			/// Gives two uppercase hex digits per byte, each followed by ", ", including the last;
			/// bytes 0x0A and 0xFF give "0A, FF, ".
			/// </summary>
			public string RawData
			{
				get
				{
					string s = "";
					foreach (byte b in Bytes)
					{
						string tHX = b.ToString("X");
						if (tHX.Length == 1) tHX = "0" + tHX;
						s += tHX + ", ";
					}
					return s;
				}
			}
			/// <summary>
			/// DataUInt32 and DataFloat decode the same four Data bytes in two ways.
			/// </summary>
			public UInt32 DataUInt32 { get { return AppGlobals.UInt32FromBytes(Data, 0); } }
			public float DataFloat { get { return AppGlobals.FloatFromBytes(Data, 0); } }
			/// <summary>
			/// Packs the 32-bit data value back into four bytes with the AddUInt32ToArray flag set
			/// to true, then reads those bytes as a 4-character string.
			/// </summary>
			public string DataText
			{
				get
				{
					string s = "";
					byte[] b = new byte[4];
					AppGlobals.AddUInt32ToArray(ref b, 0, DataUInt32, true);
					s = AppGlobals.StringFromBytes(b, 0, 4, true);
					return s;
				}
			}
		}

		/// <summary>
		/// Live readings and state words, refreshed together by ReadFromDevice. GetIDData,
		/// GetStatusData, GetNotifications and GetOverallStatus all use the values from the last
		/// read.
		/// </summary>
		public class OperationalData : Fixed.OperationalData
		{

			public ushort Status { get; set; }
			public ushort Alarm1State { get; set; }
			public ushort Alarm2State { get; set; }
			public uint MainStatus1 { get; set; }
			public uint MainStatus2 { get; set; }
			public uint SensorStatus1 { get; set; }
			public uint SensorStatus2 { get; set; }
			public uint DisplayStatus1 { get; set; }
			public uint DisplayStatus2 { get; set; }
			public float RequestedMA { get; set; }
			public float ActualMA { get; set; }
			public float FeedbackMA { get; set; }
			public uint PositiveSafety { get; set; }
			public UInt16 Notifications { get; set; }
			public float ValueNoSuppression { get; set; }
			public float RawAnalogueOutput { get; set; }
			public float AnalogueOutputSense { get; set; }
			public float TemperatureSensor { get; set; }
			public float TemperatureDisplay { get; set; }
			public float OutputLevelAdjusted { get; set; }
			public UInt16 OutputMode { get; set; }
			public Int16 OutputDACCounts { get; set; }
			public float LiveRange { get; set; }
			public Int16 PellRef { get; set; }
			public UInt16 StateSensor { get; set; }
			public UInt16 StateSensorSub { get; set; }
			public UInt16 StateAnalogueOutput { get; set; }
			public UInt16 StateAnalogueOutputSub { get; set; }
			public UInt16 StateDisplay { get; set; }
			public UInt16 StateDisplaySub { get; set; }
			public float SourceOutputGain { get; set; }
			public float SourceOutputOffset { get; set; }
			public float SourceFeedbackGain { get; set; }
			public float SourceFeedbackOffset { get; set; }
			public float SinkOutputGain { get; set; }
			public float SinkOutputOffset { get; set; }
			public float SinkFeedbackGain { get; set; }
			public float SinkFeedbackOffset { get; set; }

			public OperationalData(Device par)
				: base(par)
			{

			}

			/// <summary>
			/// Reads five blocks in order. The first failed read returns false and leaves earlier
			/// blocks updated.
			/// </summary>
			public override bool ReadFromDevice()
			{
				byte[] b = null;
				if (Read(1000, 39) == false) return false;
				b = MBComms.ResultBytes;
				RawGasAvg = AppGlobals.Int16FromBytes(b, 0);
				RawGas = AppGlobals.Int16FromBytes(b, 2);
				WarmupCountdown = AppGlobals.UInt16FromBytes(b, 4);
				this.Value = AppGlobals.FloatFromBytes(b, 6);
				MaxValue = AppGlobals.FloatFromBytes(b, 10);
				Obscuration = AppGlobals.FloatFromBytes(b, 14);
				// Status and the two alarm states are read as signed 16-bit values and cast to
				// ushort, which wraps negatives; for example, -1 becomes 65535.
				this.Status = (ushort)AppGlobals.Int16FromBytes(b, 18);
				Alarm1State = (ushort)AppGlobals.Int16FromBytes(b, 20);
				Alarm2State = (ushort)AppGlobals.Int16FromBytes(b, 22);
				Status1 = AppGlobals.UInt32FromBytes(b, 24);
				Status2 = AppGlobals.UInt32FromBytes(b, 28);
				MainStatus1 = AppGlobals.UInt32FromBytes(b, 32);
				MainStatus2 = AppGlobals.UInt32FromBytes(b, 36);
				SensorStatus1 = AppGlobals.UInt32FromBytes(b, 40);
				SensorStatus2 = AppGlobals.UInt32FromBytes(b, 44);
				DisplayStatus1 = AppGlobals.UInt32FromBytes(b, 48);
				DisplayStatus2 = AppGlobals.UInt32FromBytes(b, 52);
				RequestedMA = AppGlobals.FloatFromBytes(b, 56);
				ActualMA = AppGlobals.FloatFromBytes(b, 60);
				FeedbackMA = AppGlobals.FloatFromBytes(b, 64);
				PositiveSafety = AppGlobals.UInt32FromBytes(b, 68);
				Notifications = AppGlobals.UInt16FromBytes(b, 72);
				ValueNoSuppression = AppGlobals.FloatFromBytes(b, 74);
				// The base AnalogueOutputFeedback mirrors FeedbackMA.
				this.AnalogueOutputFeedback = FeedbackMA;
				
				if (Read(1250, 7) == false) return false;
				b = MBComms.ResultBytes;
				// Values at 1250 are signed tenths: a raw 245 becomes 24.5 and -12 becomes -1.2.
				SupplyVoltage = Convert.ToSingle(AppGlobals.Int16FromBytes(b, 0) / 10.0);
				RawAnalogueOutput = Convert.ToSingle(AppGlobals.Int16FromBytes(b, 2) / 10.0);
				ProcessorVcc = Convert.ToSingle(AppGlobals.Int16FromBytes(b, 4) / 10.0);
				Temperature = Convert.ToSingle(AppGlobals.Int16FromBytes(b, 6) / 10.0);
				AnalogueOutputSense = Convert.ToSingle(AppGlobals.Int16FromBytes(b, 8) / 10.0);
				TemperatureSensor = Convert.ToSingle(AppGlobals.Int16FromBytes(b, 10) / 10.0);
				TemperatureDisplay = Convert.ToSingle(AppGlobals.Int16FromBytes(b, 12) / 10.0);

				if (Read(1500, 8) == false) return false;
				b = MBComms.ResultBytes;
				OutputLevel = AppGlobals.FloatFromBytes(b, 0);
				OutputLevelAdjusted = AppGlobals.FloatFromBytes(b, 4);
				OutputMode = AppGlobals.UInt16FromBytes(b, 8);
				OutputDACCounts = AppGlobals.Int16FromBytes(b, 10);
				LiveRange = AppGlobals.FloatFromBytes(b, 12);
				
				// StateSensor (2500) and StateDisplay (2504) are the values GetIDData compares
				// with 4. StateSensorSub (2501) is the register AcknowledgeNotification polls.
				if (Read(2500, 6) == false) return false;
				b = MBComms.ResultBytes;
				StateSensor = AppGlobals.UInt16FromBytes(b, 0);
				StateSensorSub = AppGlobals.UInt16FromBytes(b, 2);
				StateAnalogueOutput = AppGlobals.UInt16FromBytes(b, 4);
				StateAnalogueOutputSub = AppGlobals.UInt16FromBytes(b, 6);
				StateDisplay = AppGlobals.UInt16FromBytes(b, 8);
				StateDisplaySub = AppGlobals.UInt16FromBytes(b, 10);
				
				// Reads eight floats from 16 registers at 3514: gain and offset pairs for output
				// and feedback, source first and then sink.
				if (Read(3514, 16) == false) return false;
				b = MBComms.ResultBytes;
				this.SourceOutputGain = AppGlobals.FloatFromBytes(b, 0);
				this.SourceOutputOffset = AppGlobals.FloatFromBytes(b, 4);
				this.SourceFeedbackGain = AppGlobals.FloatFromBytes(b, 8);
				this.SourceFeedbackOffset = AppGlobals.FloatFromBytes(b, 12);
				this.SinkOutputGain = AppGlobals.FloatFromBytes(b, 16);
				this.SinkOutputOffset = AppGlobals.FloatFromBytes(b, 20);
				this.SinkFeedbackGain = AppGlobals.FloatFromBytes(b, 24);
				this.SinkFeedbackOffset = AppGlobals.FloatFromBytes(b, 28);

				return true;
			}
		}

		//XgardIQ CONST 5 
		public enum AOUT_OPERATIONAL_SUBSTATE
		{
			RAMP_MODE,
			INHIBIT_MODE,
			OPERATIONAL
		}

		/// <summary>
		/// Members are numbered by position from 0. The hex notes place MAIN_AOUT_FAIL (7) at 0x80
		/// and SENSOR_CALREQD (15) at 0x8000, so member n matches bit n.
		/// </summary>
		public enum AGGREGATED_STATUS
		{		// PURPOSE Status that becomes aware of caution as well as fault state
			SENSOR_HARDWARE,
			MAIN_HARDWARE,
			SENSOR_FIRMWARE,
			MAIN_FIRMWARE,
			SENSOR_UNDEFINED,
			UNUSED_1,
			PRODUCTION,
			MAIN_AOUT_FAIL,										/* 0x0000_0080	*/
			SENSOR_FAILURE,
			DISPLAY_WATCHDOG,
			UNUSED_2,
			MAIN_SENSOR_VER,
			MAIN_SENSOR_MISSING,
			UNUSED_3,
			UNUSED_4,
			SENSOR_CALREQD,										/* 0x0000_8000	*/
			UNUSED_5,
			SENSOR_CFG_CALIB,
			SENSOR_CFG_CHARACTER,
			UNUSED_6,
			UNUSED_7,
			SENSOR_TEMP,
			SENSOR_ZEROERR,
			SENSOR_SPANERR,
			OPTICS_OBSC_ERR,
			SENSOR_OVERRANGE,
			UNUSED_8,
			UNUSED_9,
			MAIN_CFG_CALIB,
			MAIN_CFG_CHARACTER,
			UNUSED_10,
			UNUSED_11,
			SUPPLY_LOW,
			SUPPLY_HIGH,
			MAIN_TEMP,
			MAIN_SYSTEM,
			SENSOR_SYSTEM,
			LOG_CORRUPT,
			LOG_DATA_LOST,
			UNUSED_12,
			DISPLAY_MISSING,
			DISPLAY_HARDWARE,
			DISPLAY_FIRMWARE,
			DISPLAY_CFG_CHARACTER,
			DISPLAY_TEMP,
			DISPLAY_SYSTEM,
			UNUSED_13,
			SENSOR_BIAS_BATT,
			MAIN_SENSOR_GAS_CHANGED,
			MAIN_SENSOR_CHANGED_SN,
			MAIN_SENSOR_UNACCEPTED,
			OPTICS_OBSC_WARN,
			UNUSED_14,
			RTC_LOST,
			CAL_DUE,
			CAL_NAG,
			BUMPDUE,
			MAIN_FLT_ON_INHIBIT,
			UNUSED_15,
			DISPLAY_DATA_ERR,
			MAIN_PSAFETY,
			DOWNLOAD_INTERRUPTED,
			UNUSED_16,
			UNUSED_17,
		}

		public enum ALARM_STATUS
		{		// PURPOSE Alarm behaviour as a result of processed and matching threshold conditions, L/M/H are indicative and customer configurable
			ACTIVATED,
			PREACTIVATED,
			CLEARED,
			ACKNOWLEDGED,
			PREACTIVATEDEXIT
		}

		public enum STATUS
		{
			OK,
			NAG,
			WARNING,
			FAULT
		}

		public enum SENSOR_STATUS
		{		// PURPOSE Broad sensor conditions viewed by the sensor scheduling: issues and prospective diagnostics
			SENSORTEMPHIGH = 0,
			SENSORTEMPLOW,
			ROM_CHECK,
			RAM_CHECK,
			RAMCFG_INIT,
			VCC_LOW,
			VCC_HIGH,
			SWFAULT,
			EEPROM_VERIFY,
			DETUNDERRANGE,
			DETOVERRANGE,
			WARMUP,
			CALGAINLOW,
			ZEROFAIL,
			CALFAIL,
			CALOBSC,
			GAINWARNING,
			CALGAINHIGH,
			CFG_BACKGRND_NVM,
			PELLISTORSAVER,
			CFG_RAM,
			CFG_DEFAULT,
			CFG_CONFIG,
			CFG_PRODUCTION,
			WATCHDOG,
			PELLSAVERDISABLED,
			SENSORFAILURE,
			OPTICS_OBSC_ERR,
			ZERO,
			TEMPCAL,
			ERROR4,
			ERROR5,
			LAMP,
			UNUSED_1,
			CFG_INSTCAL,
			CFG_CHARACTER,
			CFG_CPU,
			CFG_CPURAM,
			STACK,
			LEARNFAIL,
			ASSERT,
			FIRSTPOLL,
			CFG_TIMEOUT,
			UNUSED_2,
			SPAN,
			DETFAIL,
			DET_REF_UNDER,
			DET_REF_OVER,
			OPTICS_OBSC_WARN,
			READING_DISCARD,
			CHARACTER_INVALID,		// Sensor characterisation malformed
			CHARACTER_OLD,			// Sensor characterisation deficient or outdated
			HARDWARE_MISMATCH,
			SUPPLY_LOW,
			SUPPLY_HIGH,
			OVER_GASSED,
			SENSOR_BIAS_BATT,
			HEATER_FAIL,
			CFG_BACKGRND_RAM,
			NO_PROD_CAL,
			PRODCFG_BAD
		}

		/// <summary>
		/// Values are explicit and run without gaps from 0 to 43.
		/// </summary>
		public enum MAIN_STATUS /* As */{			// PURPOSE Broad CCU conditions viewed by the main sensor folder: issues and prospective diagnostics
			SENSOR_OLD_VER = 0,         // PURPOSE Currently unsupported sensor is connected
			SENSOR_CHANGED_GAS = 1,     // PURPOSE Different gas sensor has been connected
			SENSOR_CHANGED_SN = 2,      // PURPOSE Same gas sensor type has been connected
			SENSOR_MISSING = 3,         // PURPOSE Pin state indicates sensor is missing
			SENSOR_UNACCEPTED = 4,      // PURPOSE Offer the user the choice to retain the existing characterisation or re-initiate with characterisation of the new part
			OPTICS_OBSC_WARN = 5,       // PURPOSE Lamp degradation detected and applies to IR components
			CFG_PRODUCTION = 6,         // PURPOSE Production data cannot be retrieved
			CFG_SENSORID = 7,           // PURPOSE Sensor identification or characterisation cannot be retrieved
			UNUSED_1 = 8,
			CFG_CALIB = 9,              // PURPOSE Calibration data cannot be retrieved
			CFG_CONFIG = 10,            // PURPOSE Customer config cannot be retrieved
			CFG_BACKGRND_RAM = 11,      // PURPOSE CPU memory retaining settings or identity reporting corruption
			CFG_BACKGRND_NVM = 12,      // PURPOSE FLASH memory JEDEC verification error
			VCC_LOW = 13,               // [Unused] // PURPOSE: Supply Voltage appears to be high or low
			VCC_HIGH = 14,              // [Unused] // PURPOSE: Supply Voltage appears to be high or low
			SUPPLY_LOW = 15,            // PURPOSE: Supply Voltage appears to be high or low
			SUPPLY_HIGH = 16,           // PURPOSE: Supply Voltage appears to be high or low
			WARMUP = 17,                // PURPOSE The sensor is in warmup mode
			ASSERT = 18,                // PURPOSE CPU environment or calculation/resources overloaded
			TEMP_LOW = 19,              // PURPOSE The CPU appears to be operating at a reduced temperature outside of rated thresholds
			TEMP_HIGH = 20,             // PURPOSE The CPU appears to be operating at an elevated temperature outside of rated thresholds
			AOUT_FEEDBACK = 21,         // PURPOSE DAC response degraded within fine control calculations
			TWIRTC_FAIL = 22,           // PURPOSE I2C or other communications failure effecting RTC
			RTC_LOST = 23,              // PURPOSE Battery power low and powless to freerun the RTC, and date is unknown
			FLASH_BUSY = 24,            // PURPOSE SPI or other local busy efecting FLASH
			EEPROM_VERIFY = 25,         // PURPOSE JEDEC verification or other fault
			CAL_DUE = 26,               // PURPOSE Date Threshold and minimum calibration interval has passed
			CAL_NAG = 27,               // PURPOSE Date Threshold has passed
			INT_COMMS = 28,             // PURPOSE Control structure or buffer invalid
			DISPLAY_MISSING = 29,       // PURPOSE Pin state indicates display is missing
			DISPLAY_OLD_VER = 30,       // PURPOSE Display has changed LCD type or display is not supported
			AOUT_PRODCAL = 31,          // PURPOSE Boundaries of 4ma and 20 ma cannot be practically attained
			PRODCFG_BAD = 32,           // PURPOSE Factory data pages missing
			DISPLAY_DATA_ERR = 33,      // PURPOSE Display was reliably chracterised
			LOG_CORRUPT = 34,           // PURPOSE Logging was reconstructed in setup, corrupted and unreportable
			LOG_DATA_LOST = 35,         // PURPOSE Data storage issue with logging
			LOG_WRITE_ERR = 36,         // PURPOSE Data storage issue with logging
			BUMPDUE = 37,               // PURPOSE Date Threshold and minimum Bump Test interval has passed
			CFG_PSAFETY = 38,           // PURPOSE Positive Safety Data storage issue with factory default
			DOWNLOAD_INTERRUPTED = 39,   // PURPOSE Power lost and comissioning was not complete
			ALARM1_RELAY = 40,			// PURPOSE Alarm 1 state being reported by CCU
			ALARM2_RELAY = 41,          // PURPOSE Alarm 2 state being reported by CCU
			IS_BARRIER_FAULT = 42,		// PURPOSE Intrinsic safety barrier fault
			FAULT_ON_INHIBIT = 43		// PURPOSE The sensor has exceeded the On Inhibit limit and the unit should report a fault
		}

		public enum DISPLAY_STATUS /* As */ {		// PURPOSE The active and persistent fault issue is recorded against the particular status bit
			VCC_LOW,					// PURPOSE: Supply Voltage appears to be high or low
			VCC_HIGH,					// PURPOSE: Supply Voltage appears to be high or low
			ASSERT,						// PURPOSE: CPU environment or calculation/resources overloaded
			EEPROM_VERIFY,				// PURPOSE: JEDEC verification or other fault
			CFG_BACKGRND_RAM,			// PURPOSE: CPU memory retaining settings or identity reporting corruption
			CFG_BACKGRND_NVM,			// PURPOSE: FLASH memory JEDEC verification error
			CFG_PRODUCTION,				// PURPOSE: Production data cannot be retrieved
			CFG_CONFIG,					// PURPOSE: Customer config cannot be retrieved
			CFG_LANG,					// PURPOSE: Language config cannot be retrieved
			TEMP_HIGH,					// PURPOSE: The CPU appears to be operating at an elevated temperature outside of rated thresholds
			TEMP_LOW,					// PURPOSE: The CPU appears to be operating at a reduced temperature outside of rated thresholds
			MODBUS,						// PURPOSE: Logical comms error in Modbus with CCU
			SUPPLY_LOW,					// PURPOSE: Supply Voltage appears to be high or low
			SUPPLY_HIGH,				// PURPOSE: Supply Voltage appears to be high or low
			FIRST_POLL,					// PURPOSE: Issued when CCU first references an alternative bath.
			PRODCFG_BAD,				// PURPOSE: Issued when Product Data is erased or corrupt
			WATCHDOG
		}

		public enum SENSOR_RESULT /* As */ {		// PURPOSE Result state of DetectUniqueID(), where callers are presuasive that CCU is still behaving with current sid
			SAME_SENSOR,				// PURPOSE UID row matched and the sensor is really the same
			INVALID_SENSOR,				// PURPOSE Scheduler was unable to reference the UID Class Row: source of data corruption
			SAME_GAS_DIFF_SENSOR_ACCEPT, // PURPOSE UID Unmatched but the gas_type code is the same: characterisation is bit for bit what is expected
			SAME_GAS_DIFF_SENSOR_ACK,	// PURPOSE Inferred as a similar sensor that requires user acknowledgement to merge: characterisation is suspect
			DIFF_GAS_REJECT,			// PURPOSE Inferred as a different sensor that requires user acknowledgement to accept change
			DIFF_GAS_ACK,
			CHANGE_ACKNOWLEDGED,		// PURPOSE The user has acknowledge that they wish to treat this as a different sensor
			CHANGE_NACK,				// PURPOSE The user prefers not to acknowledge the sensor change and change it back
			FIRST_FIT,
		}

		//XgardIQ CONST 2
		public enum SECTION_STATUS
		{
			/// <summary>
			/// Values 0, 1 and 2 are compared with the status word in
			/// ConfigurationData.OpenSection.
			/// </summary>
			OPENED,
			CLOSED,
			UPDATED
		}

		public enum LAST_ERROR
		{
			NO_SECTIONS = -2,
			INTERNAL_ERROR = -1,
			OK = 0,
			BUSY,
			SECTION_NOT_OPEN,
			VERIFY_FAIL,
			INVALID_SECTION,
			ALREADY_OPEN,
			ILLEGAL_DATA,
			SW_FAULT,
			ILLEGAL_ADDR
		}

		//
		// Sensor Technologies
		//
		// PURPOSE Breakdown of the likely detector technology underpinning the received identity
		public enum SENSOR_TECH
		{
			/// <summary>
			/// The Description attributes supply display text through System.ComponentModel. Within
			/// this class, only IRMAX_IMODULE (8) changes behaviour, in GetIDData and
			/// SetGasCharacterisation.
			/// </summary>
			[System.ComponentModel.Description("Dummy Or Missing")]
			DUMMY = 0,                   // PURPOSE Proving circuit is present as a missing indicator
			[System.ComponentModel.Description("Echem Toxic")]
			ECHEM_TOXIC = 1,             // PURPOSE Toxic three-electrode electrochemical cell
			[System.ComponentModel.Description("Echem Oxygen")]
			ECHEM_O2 = 2,                // PURPOSE Oxygen two-electrode electrochemical cell
			[System.ComponentModel.Description("Echem Biased")]
			BIASED_ECHEM_TOXIC = 3,      // PURPOSE Biased version of the Toxic 3-electrode electrochemical cell
			[System.ComponentModel.Description("Pellistor")]
			PELLISTOR = 4,               // PURPOSE Standard x4-wire catalytic pellistor
			[System.ComponentModel.Description("IR (NOT Irmax)")]
			IR = 5,                      // PURPOSE Non-I2C dual-channel src/detector
			[System.ComponentModel.Description("MOS")]
			MOS = 6,                     // PURPOSE Semiconductor MOS sensors
			[System.ComponentModel.Description("PID")]
			PID = 7,                     // PURPOSE Photo-Ionisation Detector (lamp source)
			[System.ComponentModel.Description("i-IRmax")]
			IRMAX_IMODULE = 8            // PURPOSE Xtec iMODULE API interface
		}

		public enum PCBSparesType 
		{
			[System.ComponentModel.Description("None")]
			None = 0,
			[System.ComponentModel.Description("Main PCB")]
			Main = 1,
			[System.ComponentModel.Description("Main PCB With HART")]
			MainWithHart = 2,
			[System.ComponentModel.Description("Display PCB")]
			Display = 3
		}

		/// <summary>
		/// Event codes from byte 4 of each log entry, numbered 0 to 30 by position. The value 255,
		/// which bgwRead_DoWork checks as the end marker, has no member here.
		/// </summary>
		public enum LOG_EVENT
		{
			CORRUPT,			// Log Entry corrupt or not understood
			POWER_ON,			// power on has been detected
			STATUS_MAIN,		// Main SID folder has this status bit set
			STATUS_SENSOR,		// Sensor SID floder has this status bit set
			STATUS_DISPLAY,		// Display SID folder has this status bit set
			STATUS_AGGREGATED,	// Aggregated SID folder has this status bit set
			TIMEDATE_SET,		// time and date set by user
			LOG,				// Log action on database through web comms
			CONFIG,				// configuration logged
			PRODUCTION,			// production data logged
			ALARMONE,			// Alarm One state changed
			ALARMTWO,			// Alarm Two state changed
			PELLISTOR,			// pellistor saver been removed
			ZERO_FIELD,			// Field Zero performed, purged N2
			ZERO_PROD,			// Production Zero performed, purged N2
			CALIBRATE_FIELD,	// Field Calibration performed
			CALIBRATE_PROD,		// Production Calibration performed
			BUMP,				// Bump test performed
			GASSELECTION,		// different sensor selected by user but with identical gas type
			SENSOR,				// Sensor characterisation does not match database records
			POSITIVE_SAFETY,	// unit presumed faulted following loss of power during configuration
			AOUT_CAL,			// Analogue Output Calibration
			RAMP,				// Analogue Output Ramp performed
			RELAYTEST,          //  Relay Test Performed
			WATCHDOG,			//  Unit in Watchdog
			INHIBIT,			//  Manual Inhibit
			ZEROTRIM,			// Field Zero Trim
			SPANADJUST,			// Field Span Adjust
			ASSERT_MAIN,		// Asserted in Main
			ASSERT_SENSOR,		// Asserted in Sensor
			ASSERT_DISPLAY      // Asserted in Display

		}

		public enum AOUT_STATE
		{
			MODE_SENSE,
			PROD_TEST,
			FUNCTIONAL,
			PROD_ZERO,
			PROD_SPAN,
			LOOP_MODE_DISABLED_HART,
			WARMUP
		}

		//XgardIQ CONST 3
		public enum AOUT_CAL_RESULT
		{
			/// <summary>
			/// The later names are aliases: OK is 0, SPAN_LOW is 2, SPAN_HIGH is 3, TIMEOUT is 4,
			/// FEEDBACK_ERROR is 5, NO_ZERO is 6 and COMMS is 255.
			/// </summary>
			SUCCESS,
			BUSY,
			DVM_TOO_LOW,
			DVM_TOO_HIGH,
			TIMED_OUT,
			FEEDBACK_GAIN_ERROR,	// Obsolete with constant calibration
			ZERO_NOT_PERFORMED_FIRST, // Obsolete with constant calibration
			INTERNAL_ERROR = 255,
			OK = SUCCESS,
			SPAN_LOW = DVM_TOO_LOW,
			SPAN_HIGH = DVM_TOO_HIGH,
			FEEDBACK_ERROR = FEEDBACK_GAIN_ERROR,
			TIMEOUT = TIMED_OUT,
			NO_ZERO = ZERO_NOT_PERFORMED_FIRST,
			COMMS = INTERNAL_ERROR
		}

		// State written to start (INITIAL) or close (END) an analogue output calibration step
		public enum AOUT_CAL_STATE
		{
			INITIAL,
			END
		}

		//XgardIQ CONST 7
		public enum SENSOR_INFO
		{
			UID,
			SERIAL1,
			SERIAL2,
			SERIAL3,
			SERIAL,
			RESULT
		}
		//XgardIQ CONST 8
		public enum POSITIVE_SAFETY
		{
			/// <summary>
			/// GetStatusData keeps positive safety entries whose Bit is at most MAX. MAX equals
			/// CAL_DUE (14), so CAL_DUE is kept and bits 15 and above are dropped.
			/// </summary>
			PELLISTORSAVER,
			OPTICS_OBSC_ERR,
			OPTICS_OBSC_WARN,
			ZERO,
			OVER_GASSED,
			SENSORTEMPLOW,
			SENSORTEMPHIGH,
			CAL_NAG,
			BUMPDUE,
			DOWNLOAD_INTERRUPTED,
			LOOP_MODE_DISABLED,
			SPECIALSTATE,
			PSEUDO_FAULT,
			PSEUDO_WARNING,
			CAL_DUE,
			MAX = 14 // Should be maximum bit in use
		}

		public enum PELLISTOR_STATUS
		{
			PELLISTORSAVER,
			RESTART,
			PELLSAVERDISABLED
		}

		public enum ACTION_STATUS
		{
			STARTED,
			COMPLETED
		}

		/// <summary>
		/// PerformSeek and CancelSeek write these as 16-bit codes. CANCEL is 1 and makes
		/// PerformSeek start no worker.
		/// </summary>
		public enum SEEK_TYPE
		{
			NONE,
			CANCEL,
			TO_TIME,
			TO_POWER_ON,
			TO_END_OF_LOG,
			FROM_TIME,
			FROM_POWER_ON,
			FROM_START_OF_LOG
		}

		public enum BUMP_RESULT
		{
			BUSY,
			PASS,
			ABORTED_DEVICE_BUSY,
			FAIL_STATUS,
			GAS_BEFORE_TEST,
			NO_RESPONSE,
			FAIL_LOW,
			FAIL_HIGH,
			FAIL_TIMEOUT,
			ABORTED_WARMING,
			NO_SENSOR,
			USER_ABORT
		}

		public enum BUMP_TYPE
		{
			SPEEDY,
			SMART
		}

		public enum CAL_STATUS_CAL // Returned when field or prod cal started
		{
			PASS,
			BUSY,
			ABORTED_WARMING,
			FAILED_RAWSIGNAL,
			ABORTED_OBSCURED,
			NOGAS,
			GAIN,
			GAINLOW,
			GAINHIGH,
			NO_PROD_CAL,
			FAILED_IRLAMP,
			FAILED_SENSORHARDWARE,
			FAILED_SENSORTEMPERATURE,
			ABORTED_PELLISTORSAVER,
			FAILED_SUPPLY,
			ABORTED_DEVICE_BUSY,
			FAILED_INTERNALMESSAGE,
			ABORTED_SENSOR_BUSY,
			NO_SENSOR,
			CAL_LEVEL_INVALID
		}

		public enum CAL_STATUS_ZERO // Returned when zero or prod zero started
		{
			PASS,
			BUSY,
			ABORTED_WARMING,
			FAILED_RAWSIGNAL,
			PASS_GAINWARNING,
			FAILED_IRLAMP,
			FAILED_SENSORHARDWARE,
			ABORTED_OBSCURED,
			FAILED_SENSORTEMPERATURE,
			ABORTED_PELLISTORSAVER,
			FAILED_SUPPLY,
			ABORTED_DEVICE_BUSY,
			O2_NOT_PURGED_ON_N2,
			FAILED_INTERNALMESSAGE,
			ABORTED_SENSOR_BUSY,
			ERR_TOO_LARGE,
			NO_SENSOR
		}

		public enum STATUS_TYPE
		{
			ENTERED,
			CLEARED
		}

	}
}
