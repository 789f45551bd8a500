using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO.Ports;
using System.Linq;

using Renriren.Device;
using Renriren.Device.My;

namespace Renriren.Device
{
	// Class for the management of serial connections that are raw (native, i.e. not Modbus)
	public class RawSerialMasterFactory : IConnectionFactory
	{
		// Return null as raw serial communications do not use an interface
		public object GetMaster(SerialPort port)
		{
			// not used - return null
			return null;
		}

		public SerialPort GetCOMPort(string name)
		{
			// Return serial port with given name - check our list first to make sure
			// this is a valid port in the system
			if (string.IsNullOrEmpty(name))
				throw new InvalidPortException();

			if (!this.GetCOMPortList().Contains(name))
				throw new InvalidPortException();

			return new SerialPort(name);
		}

		// Gets a list of available comm ports
		public List<String> GetCOMPortList()
		{
			return TheComputer.Computer.Ports.SerialPortNames.ToList();
		}

		// Exception - the port is missing or not available in the system
		public class InvalidPortException : ArgumentException
		{
			public InvalidPortException() : base() { }
		}
	}
}
