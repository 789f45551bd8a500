/*
 * Describes a Tetra3 device whose Type always reads Tetra3, and whose virtual setup runs the base
 * initialisation and then LoadDefaults to add four channels and fill default configuration values.
 */
using System;
using System.ServiceModel.Security.Tokens;

namespace Renriren.Device
{
	public class T3 : TetraBase
	{
		#region "Properties"
		/// <summary>
		/// The empty setter discards assignments, so Type cannot be changed.
		/// </summary>
		public override DeviceType Type { get { return DeviceType.Tetra3; } set { } }
		#endregion

		public override void InitVirtual(string _filename, IDatabaseConnectionFactory dbFactory = null)
		{
			// The base setup runs first, so the defaults applied afterwards win for any field both
			// set.
			base.InitVirtual(_filename, dbFactory);
			LoadDefaults();
		}

		/// <summary>
		/// Adds four channels without clearing the list, so calling this again gives duplicates.
		/// </summary>
		public override void LoadDefaults()
		{
			// Channel indexes are 1-based, so this creates channels 1 to 4.
			for (int loop = 1; loop <= 4; loop++)
			{
				Channels.Add(new TetraChannel(this, (short)loop));
			}

			TetraConfiguration.Alarm1Tune = 1;
			TetraConfiguration.Alarm2Tune = 2;
			TetraConfiguration.TWATune = 4;
			TetraConfiguration.ConfidenceBlip = 1;
			TetraConfiguration.StartupZero = 0;
			TetraConfiguration.ConfidenceLED = 1;
			TetraConfiguration.PellistorRestartAllowed = 0;
			TetraConfiguration.LockOnCalDue = 0;
			TetraConfiguration.OneButtonCalibrationInterval = 180;
			TetraConfiguration.OneButtonCalibrationStabTime = 60;
			TetraConfiguration.DisplayContrast = 128;
			TetraConfiguration.DataLoggingEnabled = 0;
			TetraConfiguration.DataLoggingInterval = 60; //Minutes
			TetraConfiguration.BumpStabTime = 30;
			TetraConfiguration.OneButtonCalibrationEnabled = 0;
		}
	}
}
