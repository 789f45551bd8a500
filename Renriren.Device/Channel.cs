using System;
using System.Xml.Serialization;

namespace Renriren.Device
{
	/// <summary>
	/// Base class for all device channels. This is a sensor detection channel and does not refer to an RF communication frequency
	/// </summary>
	public abstract class Channel : DeviceDataObject
	{
		public Bay Bay { get; set; }

		/// <summary>
		/// Decimal places to show for a reading, picked from the full-scale Range: up to 1 gives 3,
		/// up to 10 gives 2, up to 100 gives 1, anything larger gives 0. For example, a Range of 25
		/// gives 1 and a Range of 500 gives 0.
		/// </summary>
		public short RequiredDP
		{
			get
			{
				int deci = 0;
				if (Range <= 1)
					deci = 3;
				else if (Range <= 10)
					deci = 2;
				else if (Range <= 100)
					deci = 1;
				else
					deci = 0;
				return ((short)deci);
			}
		}

		/// <summary>
		/// The key for this channel in the database. It is the table PrimaryKey.
		/// </summary>
		public int Key { get; set; }

		public short SensorID { get; set; }

		/// <summary>
		/// Communication identifier
		/// </summary>
		public string Name { get; set; }

		public float Range { get; set; }

		/// <summary>
		/// Date values are held as raw unsigned seconds from the device; the conversion to DateTime
		/// happens elsewhere.
		/// </summary>
		public uint CalDueDate { get; set; }
		public uint BumpDueDate { get; set; }
		public uint FirstCalDate { get; set; }
		public float BumpTestLevel { get; set; }
		public short SerialBumpLimit { get; set; }
		public short SerialBumpInterval { get; set; }
		public short SerialBumpStabiliseTime { get; set; }
		public short BumpLimit { get; set; }
		public short BumpInterval { get; set; }
		public short BumpStabTime { get; set; }
		public float Alarm1Level { get; set; }
		public short Alarm1Type { get; set; }
		public short Alarm1Latching { get; set; }
		public float Alarm2Level { get; set; }
		public short Alarm2Type { get; set; }
		public float STWA { get; set; }
		public float LTWA { get; set; }

		public Channel(Device par) : base(par)
		{
		}
	}
}
