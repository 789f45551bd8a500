using System;
using System.Collections.Generic;
using System.IO.Ports;
using System.Linq;

using Renriren.Device;
using Renriren.Device.My;

namespace Renriren.Device
{
	// Class for the management of the modbus master - This allows generic COM / Modbus Mater
	// object to be stored and accessed for the purpose of management of the communication
	// interface to other devices
	public class ModbusMasterFactory : IConnectionFactory
	{
		// provides the instance of the modbus master for interface in the DAO Type class
		public object GetMaster(SerialPort port)
		{
			// the port must be provided
			if (port == null)
				throw new InvalidPortException();

			// check is port is valid, fix below is NOT used as the port may not only be
			// bluetooth as some gas tours have usb to serial conversion as well. GCF v1.3.36
			if (!this.GetCOMPortList().Contains(port.PortName))
				throw new InvalidPortException();

			// attempt to pair modbus instance
			return Modbus.Device.ModbusMaster.Create(port);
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
