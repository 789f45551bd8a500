/*
 * Stores a calendar date as day, month and year, converting it to and from DateTime, a four-byte
 * layout and a seconds count through AppGlobals.
 */
using System;

namespace Renriren.Device {
	public class IQDate {
		public int Day {
			get;
			set;
		}
		public int Month {
			get;
			set;
		}
		public int Year {
			get;
			set;
		}

		public IQDate() {
		}
		public IQDate(DateTime _dt) {
			this.Day = _dt.Day;
			this.Month = _dt.Month;
			this.Year = _dt.Year;
		}
		/// <summary>
		/// Reads the layout ToBytes writes: year is 2000 plus byte 1.
		/// </summary>
		public IQDate(byte[] bytes) {
			this.Day = bytes[3];
			this.Month = bytes[2];
			this.Year = 2000 + bytes[1];
		}
		public IQDate(uint secs) : this(AppGlobals.CalcDate(secs)) {
		}
		public IQDate(int _day, int _month, int _year) {
			this.Day = _day;
			this.Month = _month;
			this.Year = _year;
			// Short years are shifted, so 24 becomes 2024.
			if (this.Year < 2000) {
				this.Year += 2000;
			}
		}
		/// <summary>
		/// Throws for impossible dates such as day 31 of month 2, so ToSecs and ToString fail too.
		/// </summary>
		public DateTime ToDate() {
			return new DateTime(this.Year, this.Month, this.Day);
		}
		/// <summary>
		/// Writes year offset into bytes[1], month into [2] and day into [3]; byte 0 stays zero.
		/// </summary>
		public byte[] ToBytes() {
			byte[] b = new byte[4];
			b[3] = (byte)this.Day;
			b[2] = (byte)this.Month;
			b[1] = (byte)(this.Year % 2000);
			return b;
		}
		public uint ToSecs() {
			return Convert.ToUInt32(AppGlobals.CalcSecs(this.ToDate()));
		}

		public override string ToString() {
			return this.ToDate().ToString("dd/MMM/yyyy");
		}
	}
}
