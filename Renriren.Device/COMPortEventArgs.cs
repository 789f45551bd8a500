/*
 * Event data carrying a port number and a text message, both set by the constructor as public
 * fields.
 */
using System;
using System.IO.Ports;

namespace Renriren.Device
{
    public class COMPortEventArgs : EventArgs
    {
        public string Message;
        public int PortNumber;

        public COMPortEventArgs(int portNum, string msg)
        {
            PortNumber = portNum;
            Message = msg;
        }
    }
}
